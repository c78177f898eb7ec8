using System;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;


namespace CydaTra.UNICORN.HIC.PhaseProperties.Fractionation
{
	/// <summary>
	/// Contract for a fractionation settings panel. The host calls Init once, then pulls edited
	/// values with UpdateAndGetPropertyData and pushes stored values back with
	/// UpdateControlProperties.
	/// </summary>
	public interface IFractionationControl
	{			
		/// <summary>
		/// Initializes the control
		/// </summary>		
		/// <param name="callback">The caller that handles the control's callbacks</param>
		/// <param name="data">The persistent datastructure for the fractionation settings, null will mean that there are no
		/// persisted settings</param>
		void Init(IFractionationControlCallback callback, FractionationData data, bool useFrac1, bool useFrac2);

		/// <summary>
		/// Updates the properties with the data in the control and returns them
		/// </summary>
		FractionationData UpdateAndGetPropertyData();

        /// <summary>
        /// Updates the control with the data in the properties
        /// </summary>        
        void UpdateControlProperties(FractionationData data);	
	}

	/// <summary>
	/// Host side of the panel. The panel reports variable changes, destination and volume limit
	/// updates and errors through these members rather than acting on the method itself.
	/// </summary>
	public interface IFractionationControlCallback
	{	
		/// <summary>
		/// Sets the flag that the control needs to be updated when VariablesChanged is called
		/// </summary>
		void SetDirtyFlag();

		/// <summary>
		/// Gets the flag that the control needs to be updated when VariablesChanged is called		
		/// </summary>
		bool GetDirtyFlag();

		/// <summary>
		/// Gets or sets the flag indicating if change events should be ignored by the control
		/// </summary>
		bool IgnoreEvents { get; set; }

		/// <summary>
		/// Writes the persistent data for the manual on/off coupling data to the methodphase
		/// </summary>
		void UpdateMethodPhase();

		/// <summary>
		/// Updates the variable value of the method with the provided value and unit caption			
		/// </summary>
		/// <param name="variableName">The variable that is to be updated</param>		
		/// <param name="value">The new value</param>
		void UpdateVariableValue(string variableName, object value, string readableValue);


		/// <summary>
		/// Takes a valuetext and updates a variable value - this method should only be used to update 
		/// RunTimeVariables as it uses a VariableType.VariableString to read the value, 
		/// i e it can't be used to read other types etc.  
		/// </summary>
		/// <param name="variableName">The name of the variable</param>
		/// <param name="newValue">The new value in stringformat</param>
		void UpdateVariableValueFromValueText(string variableName, string newValue);

		/// <summary>
		/// Sends the exception back to the callback controller where it will be thrown
		/// </summary>
		/// <param name="error">The exception object</param>
		void HandleException(Exception error);

		/// <summary>
		/// Callback to the fractionationcontroller, updates the fractionationdestination and peakdestination combobox
		/// boxes with the correct destinations based on the columnconversiontable.selectedcolumn.
		/// </summary>
		void UpdateFractionationDestinations(bool isOutletFractionation);

		/// <summary>
		/// Refreshes the fraction volume limit for the given tube type.
		/// </summary>
		void UpdateFracVolumeLimit(string newTubeType);

        /// <summary>
        /// Refreshes the peak fraction volume limit for the given tube type.
        /// </summary>
        void UpdatePeakVolumeLimit(string newTubeType);

		/// <summary>
		/// Sets the volume limit used when fractionating to an outlet.
		/// </summary>
		void SetOutletVolumeLimit();

		/// <summary>
		/// The flag selects between the outlet and the non-outlet limit on the number of fractions.
		/// </summary>
		void UpdateMaxNoOfFractions(bool isOutletFractionation);

        /// <summary>
        /// Read only, so the panel can ask whether the method is new but cannot change it.
        /// </summary>
        bool IsANewMethod { get; }

        PhasePropertyControlHandler Handler { get; }

		/// <summary>
		/// Limits and units follow the selected signal, so call this again whenever the signal
		/// changes.
		/// </summary>
		void UpdatePeakFracParameterLimitsAndUnits(string selectedSignal);
	}
}
