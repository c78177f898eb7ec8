/*
 * Declares the contract between a fractionation control and its host: the host hands the control a
 * callback object, a FractionationData value and two flags, and can later push new data in or pull
 * updated data out. The callback gives the control a dirty flag, an IgnoreEvents flag, read-only
 * access to IsANewMethod and Handler, and methods it can call to update the host.
 */
using System;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;


namespace CydaTra.UNICORN.HIC.PhaseProperties.Fractionation
{
    /// <summary>
    /// Interface for the fractionation control
    /// </summary>
    public interface IFractionationControl
    {
        /// <summary>
        /// This is the only method that hands the control its callback; the two bool flags are
        /// passed in alongside the data.
        /// </summary>
        void Init(IFractionationControlCallback callback, FractionationData data, bool useFrac1, bool useFrac2);

        /// <summary>
        /// Returns a FractionationData, the opposite direction to UpdateControlProperties, which
        /// takes one in.
        /// </summary>
        FractionationData UpdateAndGetPropertyData();

        void UpdateControlProperties(FractionationData data);
    }

    /// <summary>
    /// interface for the fractionation control callback
    /// </summary>
    public interface IFractionationControlCallback
    {
        void SetDirtyFlag();
        bool GetDirtyFlag();
        /// <summary>
        /// IgnoreEvents can be both read and written, unlike IsANewMethod and Handler, which the
        /// control can only read.
        /// </summary>
        bool IgnoreEvents { get; set; }
        void UpdateMethodPhase();
        void UpdateVariableValue(string variableName, object value, string readableValue);
        void UpdateVariableValueFromValueText(string variableName, string newValue);
        void HandleException(Exception error);
        /// <summary>
        /// UpdateMaxNoOfFractions takes the same bool parameter.
        /// </summary>
        void UpdateFractionationDestinations(bool isOutletFractionation);
        void UpdateFracVolumeLimit(string newTubeType);
        void UpdatePeakVolumeLimit(string newTubeType);
        void SetOutletVolumeLimit();
        void UpdateMaxNoOfFractions(bool isOutletFractionation);

        bool IsANewMethod { get;}
        PhasePropertyControlHandler Handler { get; }
        void UpdatePeakFracParameterLimitsAndUnits(string selectedSignal);
    }
}
