/*
 * Defines the contract between a fractionation control and its host: Init gives the control a
 * callback and its FractionationData, UpdateAndGetPropertyData returns data, and
 * UpdateControlProperties pushes new data in. The control reports edits back through the
 * callback's dirty flag, variable updates and limit refreshes.
 */
using System;
using PELMEVEL.Common.MethodStudio.MethodModel;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.phase;

namespace CydaTra.UNICORN.HIC.PhaseProperties.Fractionation
{
    public interface IFractionationControl
    {
        void Init(IFractionationControlCallback callback, FractionationData data, bool useFrac1, bool useFrac2);
        FractionationData UpdateAndGetPropertyData();
        void UpdateControlProperties(FractionationData data);
    }

    public interface IFractionationControlCallback
    {
        void SetDirtyFlag();
        bool GetDirtyFlag();
        bool IgnoreEvents { get; set; }
        void UpdateMethodPhase();
        void UpdateVariableValue(string variableName, object value, string readableValue);
        /// <summary>
        /// Unlike UpdateVariableValue, this takes the new value only as text, with no separate
        /// typed value or readable form.
        /// </summary>
        void UpdateVariableValueFromValueText(string variableName, string newValue);
        void HandleException(Exception error);
        void UpdateFractionationDestinations(bool isOutletFractionation);
        void UpdateFracVolumeLimit(string newTubeType);
        void UpdatePeakVolumeLimit(string newTubeType);
        void SetOutletVolumeLimit();
        void UpdateMaxNoOfFractions(bool isOutletFractionation);
        bool IsANewMethod { get; }
        PhasePropertyControlHandler Handler { get; }
        void UpdatePeakFracParameterLimitsAndUnits(string selectedSignal);
        
    }
}
