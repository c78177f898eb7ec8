/*
 * A Windows Forms user control that edits a phase's fractionation settings: where fractions go
 * (fraction collector, outlet valve, continue the previous phase's fractionation, or none), the
 * fractionation type, the volumes and the destinations. Init stores the callback and prepares the
 * two settings dialogs. UpdateControlProperties loads a FractionationData into the widgets, and
 * UpdateAndGetPropertyData writes the widgets back into that same object.
 * ChangeFractionationOption rebuilds the type list and shows the matching panel whenever the
 * collection option changes, and EnableDisableFractionationVolumesAndDestinations enables the
 * fields that fit the chosen type. Programmatic updates run with IgnoreEvents set, so the UI
 * handlers return early and do not mark the method dirty. The "FractionationThroughPhase" phase
 * value is written here and read from the previous phase to decide whether Continue Ongoing is
 * allowed.
 */
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace CydaTra.UNICORN.HIC.PhaseProperties.Fractionation
{
	/// <summary>
	/// User control to establish fractionation settings
	/// </summary>
	public class FractionationControl : UserControl, IFractionationControl
	{
		#region Public properties
		/// <summary>
		/// The flag is kept on the callback, not on this control, and Init passes that callback to
		/// both settings dialogs. Until Init assigns the callback, the getter returns true and the
		/// setter does nothing, so every handler guarded by it returns early.
		/// </summary>
		public bool IgnoreEvents
		{
			get { return mCallback == null || mCallback.IgnoreEvents; }
			set
			{
				if (mCallback != null)
				{
					mCallback.IgnoreEvents = value;
				}
			}
		}

		public bool CollectInPrimaryFrac
		{
			// Compares the combo's visible text with the fixed label, so this is false whenever
			// the combo is empty or shows the other collector.
			get { return cboCollectInFrac.Text.Equals (_FRAC1); }
		}

		public bool CollectInSecondaryFrac
		{
			get { return cboCollectInFrac.Text.Equals (_FRAC2); }
		}

		public string FractionationDestination
		{
			get{ return cboFractionationDestination.Text; }
			// A value that is not in the list is ignored and the current selection stays;
			// FindStringExact returns -1 in that case.
			set
			{ if (cboFractionationDestination.FindStringExact (value) >= 0)
				{ cboFractionationDestination.Text = value; }
			}
		}

		/// <summary>
		/// Returns the live item collection, so a caller that edits it changes the combo directly.
		/// </summary>
		public ComboBox.ObjectCollection FractionationDestinationItems
		{
			get { return cboFractionationDestination.Items; }
		}

		public string PeakFractionationDestination
		{
			get{ return cboPeakFractionationDestination.Text; }
			set
			{ if (cboPeakFractionationDestination.FindStringExact (value) >= 0)
				{ cboPeakFractionationDestination.Text = value; }
			}
		}

		public ComboBox.ObjectCollection PeakFractionationDestinationItems
		{
			get { return cboPeakFractionationDestination.Items; }
		}

		public string FractionationType
		{
			get{ return cboFractionationType.Text; }
			set
			{
				if (cboFractionationType.FindStringExact (value) >= 0)
				{ cboFractionationType.Text = value; }
			}
		}

		public ComboBox.ObjectCollection FractionationTypeItems
		{
			get { return cboFractionationType.Items; }
		}

		public float FixedFractionationVolume
		{
			get{ return txtFixedFractionationVolume.FloatValue; }
			set{ txtFixedFractionationVolume.FloatValue = value; }
		}

		public API.GUI.InputControls.FloatInputBox FixedFractionationVolumeInputBox
		{
			get { return (API.GUI.InputControls.FloatInputBox)txtFixedFractionationVolume.InnerTextBox; }
		}

		public float MaxPeakFractionationVolume
		{
			get{ return txtMaxPeakFractionationVolume.FloatValue; }
			set{ txtMaxPeakFractionationVolume.FloatValue = value; }
		}

		public API.GUI.InputControls.FloatInputBox MaxPeakFractionationVolumeInputBox
		{
			get { return (API.GUI.InputControls.FloatInputBox)txtMaxPeakFractionationVolume.InnerTextBox; }
		}

		/// <summary>
		/// Continue Ongoing counts as "off" only while it is enabled. If it is checked but was
		/// disabled by UpdateFractionationSettingFromPhaseExchangeData, IsOn returns true.
		/// </summary>
		public bool IsOn
		{
			get { return !radCollectOff.Checked && (!radCollectContinue.Enabled || !radCollectContinue.Checked); }
		}

		/// <summary>
		/// The start position, max fractions and last tube values live in the advanced dialog. They
		/// reach Data only through UpdateAndGetPropertyData.
		/// </summary>
		public string StartPosition
		{
			get { return mAdvancedFractionationSettingsDialog.SelectedStartPosition; }
			set { mAdvancedFractionationSettingsDialog.SelectedStartPosition = value; }
		}

		public ComboBox.ObjectCollection StartPositionItems
		{
			get { return mAdvancedFractionationSettingsDialog.StartPositionItems; }
		}

		public string MaxFractions
		{
			get { return mAdvancedFractionationSettingsDialog.MaxFractions; }
			set { mAdvancedFractionationSettingsDialog.MaxFractions = value; }
		}

		public API.GUI.InputControls.IntegerInputBox MaxFractionsInputBox
		{
			get { return mAdvancedFractionationSettingsDialog.MaxFractionsInputBox; }
		}

		public string LastTube
		{
			get { return mAdvancedFractionationSettingsDialog.LastTube; }
			set { mAdvancedFractionationSettingsDialog.LastTube = value; }
		}

		public ComboBox.ObjectCollection LastTubeItems
		{
			get
			{
				return mAdvancedFractionationSettingsDialog.LastTubeItems;
			}
		}

		/// <summary>
		/// Returns the dialog's item collection for the signal choice, not a selected value; the
		/// same holds for PeakFractionationMode below.
		/// </summary>
		public ComboBox.ObjectCollection PeakFractionationSignal
		{
			get { return mPeakFractionationSettingsDialog.Signal; }
		}

		public ComboBox.ObjectCollection PeakFractionationMode
		{
			get { return mPeakFractionationSettingsDialog.Mode; }
		}

		/// <summary>
		/// The peak settings are held by the peak dialog. They are copied into Data only by
		/// UpdateAndGetPropertyData when the type includes peak fractionation, or when the dialog
		/// is closed with OK.
		/// </summary>
		public float PeakFractionationMinPeakWidth
		{
			get { return mPeakFractionationSettingsDialog.MinPeakWidth; }
			set { mPeakFractionationSettingsDialog.MinPeakWidth = value; }
		}

		public API.GUI.InputControls.FloatInputBox PeakFractionationMinPeakWidthInputBox
		{
			get { return mPeakFractionationSettingsDialog.MinPeakWidthInputBox; }
		}

		public float PeakFractionationMinPeakWidthDefault
		{
			get { return mPeakFractionationSettingsDialog.MinPeakWidthDefault; }
			set { mPeakFractionationSettingsDialog.MinPeakWidthDefault = value; }
		}

		public API.GUI.InputControls.FloatInputBox PeakFractionationMinPeakWidthDefaultInputBox
		{
			get { return mPeakFractionationSettingsDialog.MinPeakWidthDefaultInputBox; }
		}

		public float PeakFractionationStartLevel
		{
			get { return mPeakFractionationSettingsDialog.StartLevel; }
			set { mPeakFractionationSettingsDialog.StartLevel = value; }
		}

		public API.GUI.InputControls.FloatInputBox PeakFractionationStartLevelInputBox
		{
			get { return mPeakFractionationSettingsDialog.StartLevelInputBox; }
		}

		public string PeakFractionationStartLevelUnit
		{
			get { return mPeakFractionationSettingsDialog.StartLevelUnit; }
			set { mPeakFractionationSettingsDialog.StartLevelUnit = value; }
		}

		public float PeakFractionationEndLevel
		{
			get { return mPeakFractionationSettingsDialog.EndLevel; }
			set { mPeakFractionationSettingsDialog.EndLevel = value; }
		}

		public API.GUI.InputControls.FloatInputBox PeakFractionationEndLevelInputBox
		{
			get { return mPeakFractionationSettingsDialog.EndLevelInputBox; }
		}

		public string PeakFractionationEndLevelUnit
		{
			get { return mPeakFractionationSettingsDialog.EndLevelUnit; }
			set { mPeakFractionationSettingsDialog.EndLevelUnit = value; }
		}

		public float PeakFractionationStartSlope
		{
			get { return mPeakFractionationSettingsDialog.StartSlope; }
			set { mPeakFractionationSettingsDialog.StartSlope = value; }
		}

		public API.GUI.InputControls.FloatInputBox PeakFractionationStartSlopeInputBox
		{
			get { return mPeakFractionationSettingsDialog.StartSlopeInputBox; }
		}

		public string PeakFractionationStartSlopeUnit
		{
			get { return mPeakFractionationSettingsDialog.StartSlopeUnit; }
			set { mPeakFractionationSettingsDialog.StartSlopeUnit = value; }
		}

		public float PeakFractionationEndSlope
		{
			get { return mPeakFractionationSettingsDialog.EndSlope; }
			set { mPeakFractionationSettingsDialog.EndSlope = value; }
		}

		public API.GUI.InputControls.FloatInputBox PeakFractionationEndSlopeInputBox
		{
			get { return mPeakFractionationSettingsDialog.EndSlopeInputBox; }
		}

		public string PeakFractionationEndSlopeUnit
		{
			get { return mPeakFractionationSettingsDialog.EndSlopeUnit; }
			set { mPeakFractionationSettingsDialog.EndSlopeUnit = value; }
		}

		#endregion Public properties

		#region Private properties

		/// <summary>
		/// Property to the FractionationData instance
		/// </summary>
		private FractionationData Data
		{
			// Init and UpdateControlProperties replace this instance, and UpdateAndGetPropertyData
			// fills in and returns the same object. A caller therefore holds a reference that
			// later reads keep changing.
			get { return mData; }
			set { mData = value; }
		}

		/// <summary>
		/// Property to the FractionationControlHandler instance
		/// </summary>
		private FractionationControlHandler Handler
		{
			// Created in the constructor and given this control; it has no setter.
			get { return mHandler; }
		}

		#endregion Private properties
		#region Fields
		/// <summary>
		/// These strings are both the visible combo entries and the keys that
		/// UpdateAndGetPropertyData maps to boolean flags. Changing one changes the display and the
		/// mapping together.
		/// </summary>
		private const string _FRAC1 = "Fraction collector 1";
		private const string _FRAC2 = "Fraction collector 2";
		private const string _FIXED_VOL_FRACTIONATION = "Fixed volume fractionation";
		private const string _PEAK_FRACTIONATION = "Peak fractionation";
		private const string _FIXED_VOL_PEAK_FRACTIONATION = "Fixed volume and peak fractionation";
		private const string _FIXED_OUTLET = "Fixed outlet";

		private readonly FractionationControlHandler mHandler;
		private FractionationData mData;
		private readonly AdvancedFractionationSettingsDialog mAdvancedFractionationSettingsDialog;
		private IFractionationControlCallback mCallback;
		private readonly PeakFractionationSettingsDialog mPeakFractionationSettingsDialog;
		/// <summary>
		/// Set by Init from useFrac2. ChangeFractionationOption re-enables cboCollectInFrac only
		/// when this is set.
		/// </summary>
		private bool mIsSecondaryFractionCollectorIncluded;
		private IContainer components;
		private MimeraLabel lblFractionationDestination;
		private MimeraReadOnlyComboBox cboFractionationDestination;
		private MimeraReadOnlyComboBox cboFractionationType;
		private MimeraFloatInputBox txtFixedFractionationVolume;
		private MimeraFloatInputBox txtMaxPeakFractionationVolume;
		private MimeraLabel lblFractionationType;
		private MimeraLabel lblFixedFractionationVolume;
		private MimeraLabel lblFixedFractionationVolumeUnit;
		private MimeraLabel lblMaxPeakFractionationVolume;
		private MimeraLabel lblMaxPeakFractionationVolumeUnit;
		private MimeraButton btnAdvanced;
		private MimeraButton btnPeakFractionationSettings;
		private MimeraRadioButton radCollectOff;
		private MimeraRadioButton radCollectInFrac;
		private MimeraRadioButton radCollectInOutletValve;
		private MimeraLabel lblFractionationHeading;
		private MimeraLabel lblMaxPeakFractionationVolumeLimits;
		private MimeraLabel lblFixedFractionationVolumeLimits;
		private MimeraReadOnlyComboBox cboPeakFractionationDestination;
		private MimeraLabel lblPeakFractionationDestination;
		private MimeraReadOnlyComboBox cboCollectInFrac;
		private Panel pnlFractionationSettings;
		private MimeraRadioButton radCollectContinue;
		private Panel pnlCollectContinue;
		private MimeraLabel lblCollectContinueInfo;
		private Panel pnlCollectOff;
		private MimeraLabel lblCollectOffInfo;
		private MimeraCheckBox chkIncludeFractionationStop;
		private Panel pnlCollectFrac;
		#endregion Fields

		#region Public functions

		/// <summary>
		/// Constructor.
		/// </summary>
		public FractionationControl()
		{
			InitializeComponent();
			// The designer sets ForceRange to false, so it is switched on here, after
			// InitializeComponent.
			txtFixedFractionationVolume.ForceRange = true;
			txtMaxPeakFractionationVolume.ForceRange = true;

			// Data gets a default instance before Init, so the button handlers, which read Data,
			// have an object to work with even then.
			mHandler = new FractionationControlHandler();
			Handler.Control = this;
			Data = new FractionationData();
			mAdvancedFractionationSettingsDialog = new AdvancedFractionationSettingsDialog();
			mPeakFractionationSettingsDialog = new PeakFractionationSettingsDialog();

			// The designer leaves the Continue and Off panels as small placeholders in a corner.
			// These lines stack all three panels at the same spot so that exactly one is shown at
			// a time. With the settings panel at 531 x 225 and an inset of 16, the Continue panel
			// becomes 499 x 164 (the collector panel's height) and the Off panel 499 x 193.
			pnlCollectFrac.Location = new System.Drawing.Point(16, 16);
			pnlCollectContinue.Location = pnlCollectFrac.Location;
			pnlCollectContinue.Size = new System.Drawing.Size(pnlFractionationSettings.Width - (pnlCollectFrac.Location.X * 2), pnlCollectFrac.Height);
			pnlCollectOff.Location = pnlCollectFrac.Location;
			pnlCollectOff.Size = new System.Drawing.Size(pnlFractionationSettings.Width - (pnlCollectFrac.Location.X * 2), pnlFractionationSettings.Height - pnlCollectFrac.Location.Y*2);
			// Runs after InitializeComponent so the shared font and color definitions replace the
			// designer values.
			SetUserInterfaceProperties();
		}

		/// <summary>
		/// Setup font and color
		/// </summary>
		private void SetUserInterfaceProperties()
		{
			// Applies the shared normal font and control colors to the whole control, then gives
			// the heading and the small unit and limit labels their own fonts and the panels their
			// backgrounds.
			Font = MimeraFontDefinitions.NormalFont;
			BackColor = MimeraColorDefinitions.ControlBackColor;
			ForeColor = MimeraColorDefinitions.ControlForeColor;

			lblFractionationHeading.Font = MimeraFontDefinitions.NormalHighlightFont;
			lblFixedFractionationVolumeUnit.Font = MimeraFontDefinitions.TinyFont;
			lblFixedFractionationVolumeLimits.Font = MimeraFontDefinitions.TinyFont;
			lblMaxPeakFractionationVolumeUnit.Font = MimeraFontDefinitions.TinyFont;
			lblMaxPeakFractionationVolumeLimits.Font = MimeraFontDefinitions.TinyFont;
			pnlFractionationSettings.BackColor = MimeraColorDefinitions.PanelLightBackColor;
			pnlCollectContinue.BackColor = MimeraColorDefinitions.ControlBackColor;
			pnlCollectOff.BackColor = MimeraColorDefinitions.ControlBackColor;
		}

		/// <summary>
		/// Standard Init function, uses default Fractionation Settings Data
		/// </summary>
		/// <param name="callback"></param>
		/// <param name="useFrac1"></param>
		/// <param name="useFrac2"></param>
		public void Init(IFractionationControlCallback callback, bool useFrac1, bool useFrac2)
		{
			// Delegates with a fresh default data object.
			Init(callback, new FractionationData(), useFrac1, useFrac2);
		}

		/// <summary>
		/// Init function with optional Fractionation Data input
		/// </summary>
		/// <param name="callback"></param>
		/// <param name="data"></param>
		/// <param name="useFrac1"></param>
		/// <param name="useFrac2"></param>
		public void Init(IFractionationControlCallback callback, FractionationData data, bool useFrac1, bool useFrac2)
		{
			// The callback must be stored first, because IgnoreEvents reads and writes through it.
			// The old flag is saved so that nested callers get their own setting back.
			mCallback = callback;
			bool oldIgnoreEvents = IgnoreEvents;
			IgnoreEvents = true;

			// Resetting the selections under IgnoreEvents keeps the SelectedIndexChanged handlers
			// from acting. The designer gives cboFractionationType no items, so that reset applies
			// only after ChangeFractionationOption has filled the list.
			if (cboFractionationDestination.Items.Count > 0)
			{
				cboFractionationDestination.SelectedIndex = 0;
			}
			if (cboPeakFractionationDestination.Items.Count > 0)
			{
				cboPeakFractionationDestination.SelectedIndex = 0;
			}
			if (cboFractionationType.Items.Count > 0)
			{
				cboFractionationType.SelectedIndex = 0;
			}

			// A null argument is replaced by defaults, so Data is never null after Init.
			Data = data ?? new FractionationData();

			// Each dialog gets its part of the data and the same callback, so the dialogs share
			// the IgnoreEvents flag and the dirty flag with this control.
			mAdvancedFractionationSettingsDialog.Init(Data.AdvancedFractionationSettingsData, mCallback);
			mPeakFractionationSettingsDialog.Init(Data.PeakFractionationSettingsData, mCallback);

			// This replaces the designer's placeholder items. useFrac1 alone gives [collector 1],
			// useFrac2 gives [collector 1, collector 2], and neither gives an empty list.
			cboCollectInFrac.Items.Clear();
			if (useFrac1 || useFrac2)
			{
				cboCollectInFrac.Items.Add(_FRAC1);
			}
			if (useFrac2)
			{
				cboCollectInFrac.Items.Add(_FRAC2);
			}
			if (string.IsNullOrEmpty(cboCollectInFrac.Text) && (useFrac1 || useFrac2))
			{
				cboCollectInFrac.SelectedIndex = 0;
			}

			// Three cases. With only useFrac1, the radio is enabled and the combo stays disabled
			// on its single entry. With useFrac2, the combo is enabled only while the radio is
			// checked. With neither flag, the radio is disabled.
			radCollectInFrac.Enabled = useFrac1;
			cboCollectInFrac.Enabled = useFrac2 && radCollectInFrac.Checked;
			cboCollectInFrac.KeepForeColorWhenDisabled = useFrac1 && !useFrac2;

			mIsSecondaryFractionCollectorIncluded = useFrac2;
			// Decides from the previous phase whether Continue Ongoing can be chosen.
			UpdateFractionationSettingFromPhaseExchangeData(true);
			IgnoreEvents = oldIgnoreEvents;
		}

		/// <summary>
		/// Called when user set the focus away from the control, updates FractionationData and returns it to calling dialog
		/// </summary>
		/// <returns></returns>
		public FractionationData UpdateAndGetPropertyData()
		{
			// The radio states are copied directly, and the collector number comes from the combo
			// text. Any text other than the two labels clears both IsFrac1 and IsFrac2.
			Data.IsOutletFractionation = radCollectInOutletValve.Checked;
			Data.IsContinueOngoingFractionation = radCollectContinue.Checked;
			Data.IsFracFractionation = radCollectInFrac.Checked;

			if (cboCollectInFrac.Text == _FRAC1)
			{
				Data.IsFrac1 = true;
				Data.IsFrac2 = false;
			}
			else if (cboCollectInFrac.Text == _FRAC2)
			{
				Data.IsFrac1 = false;
				Data.IsFrac2 = true;
			}
			else
			{
				Data.IsFrac1 = false;
				Data.IsFrac2 = false;
			}

			Data.FractionationDestination = cboFractionationDestination.Text;
			Data.PeakFractionationDestination = cboPeakFractionationDestination.Text;
			// When the type text is empty, the earlier type flags are kept unchanged. "Fixed
			// volume and peak fractionation" sets both IsFixedVolumeFractionation and
			// IsPeakFractionation. "Fixed outlet" sets only IsFixedOutletFractionation.
			if (!string.IsNullOrEmpty(cboFractionationType.Text))
			{
				Data.IsFixedVolumeFractionation =
					_FIXED_VOL_PEAK_FRACTIONATION.Equals(cboFractionationType.Text) ||
					_FIXED_VOL_FRACTIONATION.Equals(cboFractionationType.Text);

				Data.IsPeakFractionation =
					_FIXED_VOL_PEAK_FRACTIONATION.Equals(cboFractionationType.Text) ||
					_PEAK_FRACTIONATION.Equals(cboFractionationType.Text);

				Data.IsFixedOutletFractionation = _FIXED_OUTLET.Equals (cboFractionationType.Text);
			} 
			Data.FixedFractionationVolume = txtFixedFractionationVolume.FloatValue;
			Data.PeakFractionationVolume = txtMaxPeakFractionationVolume.FloatValue;
			// The advanced settings are always refreshed from the dialog. The peak settings are
			// refreshed only for a peak type, so otherwise the previously stored peak settings
			// stay in Data.
			Data.AdvancedFractionationSettingsData = mAdvancedFractionationSettingsDialog.UpdateAndGetPropertyData();

			if (Data.IsPeakFractionation)
			{
				Data.PeakFractionationSettingsData = mPeakFractionationSettingsDialog.UpdateAndGetPropertyData();
			}
			Data.IncludeFractionationStop = chkIncludeFractionationStop.Checked;

			return Data;
		}

		/// <summary>
		/// Called by calling dialog to update the control with Fractionation data
		/// </summary>
		/// <param name="data"></param>
		public void UpdateControlProperties(FractionationData data)
		{
			// A null argument leaves both the control and Data untouched.
			if (data == null)
			{
				return;
			}

			bool oldIgnoreEvents = IgnoreEvents;
			IgnoreEvents = true;

			Data = data;
			if (Data != null)
			{
				// mCallback is dereferenced here, so Init must have run first. In a new method, a
				// collector choice that this control cannot offer (its radio is disabled) is
				// turned into outlet-valve collection and the method is marked dirty.
				if (!radCollectInFrac.Enabled && data.IsFracFractionation && mCallback.IsANewMethod)
				{
					data.IsFracFractionation = false;
					data.IsOutletFractionation = true;
					Data = data;
					mCallback.SetDirtyFlag();
				}

				// The radio handlers return early because IgnoreEvents is set. Off is derived: it
				// is checked only when none of the three options is set in the data.
				radCollectInFrac.Checked = Data.IsFracFractionation;

				// If both collector flags are set, collector 2 wins because it is assigned last.
				// If neither is set, the combo text is left as it was.
				if (data.IsFrac1)
				{
					cboCollectInFrac.Text = _FRAC1;
				}
				if (data.IsFrac2)
				{
					cboCollectInFrac.Text = _FRAC2;
				}

				radCollectInOutletValve.Checked = Data.IsOutletFractionation;
				radCollectContinue.Checked = Data.IsContinueOngoingFractionation;
				radCollectOff.Checked = !data.IsFracFractionation && !Data.IsOutletFractionation
											&& !Data.IsContinueOngoingFractionation;

				// This rebuilds the type list for the chosen option. It must come before the type
				// is restored below, which selects from that list.
				ChangeFractionationOption();
				
				if (!radCollectOff.Checked && !radCollectContinue.Checked)
				{   // If Fractionation is on.
					// An empty stored destination falls back to the first item in the list.
					if (cboFractionationDestination.Items.Count > 0)
					{
						if (string.IsNullOrEmpty(Data.FractionationDestination))
						{
							cboFractionationDestination.SelectedIndex = 0;
						}
						else
						{
							cboFractionationDestination.Text = Data.FractionationDestination;
						}
					}

					if (cboFractionationDestination.Items.Count > 0)
					{
						if (string.IsNullOrEmpty(Data.PeakFractionationDestination))
						{
							cboPeakFractionationDestination.SelectedIndex = 0;
						}
						else
						{
							cboPeakFractionationDestination.Text = Data.PeakFractionationDestination;
						}
					}

					// The type is first reset to the first entry and then overridden only if the
					// rebuilt list contains the stored type. For example, the outlet list has no
					// "Fixed volume and peak fractionation", so outlet data with both flags set
					// shows "Fixed volume fractionation". Likewise the collector list has no
					// "Fixed outlet".
					if (cboFractionationType.Items.Count > 0)
					{
						cboFractionationType.SelectedIndex = 0;
						if (data.IsFixedVolumeFractionation && data.IsPeakFractionation)
						{
							if (cboFractionationType.Items.Contains(_FIXED_VOL_PEAK_FRACTIONATION))
							{
								cboFractionationType.Text = _FIXED_VOL_PEAK_FRACTIONATION;
							}
						}
						else if (data.IsFixedVolumeFractionation)
						{
							if (cboFractionationType.Items.Contains(_FIXED_VOL_FRACTIONATION))
							{
								cboFractionationType.Text = _FIXED_VOL_FRACTIONATION;
							}
						}
						else if (data.IsPeakFractionation)
						{
							if (cboFractionationType.Items.Contains(_PEAK_FRACTIONATION))
							{
								cboFractionationType.Text = _PEAK_FRACTIONATION;
							}
						}
						else if (data.IsFixedOutletFractionation &&
							 cboFractionationType.Items.Contains(_FIXED_OUTLET))
						{
							cboFractionationType.Text = _FIXED_OUTLET;
						}
					}

					// IgnoreEvents is set here, so this call also refreshes both limit labels.
					EnableDisableFractionationVolumesAndDestinations();
				}
				else if (cboFractionationType.Items.Count > 0)
				{
					// With Off or Continue Ongoing, the type simply returns to the first entry.
					cboFractionationType.SelectedIndex = 0;
				}

				txtFixedFractionationVolume.FloatValue = Data.FixedFractionationVolume;
				txtMaxPeakFractionationVolume.FloatValue = Data.PeakFractionationVolume;

				// Collector mode asks the callback for limits that depend on the destination. All
				// other options, including Off and Continue, use the outlet limit. Each label is
				// read after its callback call, so it shows any range that call applied.
				if (data.IsFracFractionation)
				{
					mCallback.UpdateFracVolumeLimit(cboFractionationDestination.Text);
					lblFixedFractionationVolumeLimits.Text = txtFixedFractionationVolume.GetRangeAsString();

					mCallback.UpdatePeakVolumeLimit(cboPeakFractionationDestination.Text);
					lblMaxPeakFractionationVolumeLimits.Text = txtMaxPeakFractionationVolume.GetRangeAsString();
				}
				else
				{	// Outlet valve collection
					mCallback.SetOutletVolumeLimit();
					lblFixedFractionationVolumeLimits.Text = txtFixedFractionationVolume.GetRangeAsString();
					lblMaxPeakFractionationVolumeLimits.Text = txtMaxPeakFractionationVolume.GetRangeAsString();
				}
				chkIncludeFractionationStop.Checked = Data.IncludeFractionationStop;
				// The advanced dialog is always reloaded. The peak dialog is reloaded only when
				// the data uses peak fractionation.
				mAdvancedFractionationSettingsDialog.UpdateControlProperties(Data.AdvancedFractionationSettingsData);
				if (Data.IsPeakFractionation)
				{
					mPeakFractionationSettingsDialog.UpdateControlProperties(Data.PeakFractionationSettingsData);
				}
			}
			// Publishes the through-phase value for the following phase before the event flag is
			// restored.
			UpdatePhaseDataExchangeItems();
			IgnoreEvents = oldIgnoreEvents;
		}

		/// <summary>
		/// Control UI and FractionationData objects according to the fractionation options
		/// </summary>
		public void ChangeFractionationOption()
		{
			// This method is called both from user handlers (flag false) and from
			// UpdateControlProperties (flag true). The saved value decides at the end whether the
			// dirty flag is set.
			bool oldIgnoreEvents = IgnoreEvents;
			IgnoreEvents = true;
			// The combo is disabled first and re-enabled only for the collector option when a
			// second collector is included. This leaves it disabled for every other option.
			cboCollectInFrac.Enabled = false;
			SetVisibleFractionationSettingsPanel(radCollectInFrac.Checked, radCollectInOutletValve.Checked,
				radCollectContinue.Checked, radCollectOff.Checked);
			if (radCollectInFrac.Checked || radCollectInOutletValve.Checked)
			{                                                       // If Fractionation is on.
				// For Off and Continue Ongoing this whole block is skipped, so the type list and
				// the labels keep their last state.
				lblFixedFractionationVolumeLimits.Text = txtFixedFractionationVolume.GetRangeAsString();
				lblMaxPeakFractionationVolumeLimits.Text = txtMaxPeakFractionationVolume.GetRangeAsString();
				// The old type is remembered so that a type both lists share survives a switch.
				// For example, "Peak fractionation" is kept when moving from collector to outlet,
				// while "Fixed outlet" falls back to "Fixed volume fractionation" when moving to
				// the collector.
				string oldFractionationType = cboFractionationType.Text;

				if (radCollectInFrac.Checked)
				{
					if (mIsSecondaryFractionCollectorIncluded)
					{
						cboCollectInFrac.Enabled = true;
					}
					// The destinations are refreshed (false for the collector, true for the outlet
					// valve) before the limit requests, which read the destination texts.
					mCallback.UpdateFractionationDestinations(false);
					mCallback.UpdateFracVolumeLimit(cboFractionationDestination.Text);
					mCallback.UpdatePeakVolumeLimit(cboPeakFractionationDestination.Text);
					cboFractionationType.Items.Clear();
					cboFractionationType.Items.Add(_FIXED_VOL_FRACTIONATION);
					cboFractionationType.Items.Add(_PEAK_FRACTIONATION);
					cboFractionationType.Items.Add(_FIXED_VOL_PEAK_FRACTIONATION);
					if (cboFractionationType.Items.Contains(oldFractionationType))
					{
						cboFractionationType.Text = oldFractionationType;
					}
					else
					{
						cboFractionationType.Text = _FIXED_VOL_FRACTIONATION;
					}
				}
				else if (radCollectInOutletValve.Checked)
				{
					mCallback.UpdateFractionationDestinations(true);
					mCallback.SetOutletVolumeLimit();
					cboFractionationType.Items.Clear();
					cboFractionationType.Items.Add(_FIXED_VOL_FRACTIONATION);
					cboFractionationType.Items.Add(_PEAK_FRACTIONATION);
					cboFractionationType.Items.Add(_FIXED_OUTLET);
					if (cboFractionationType.Items.Contains(oldFractionationType))
					{
						cboFractionationType.Text = oldFractionationType;
					}
					else
					{
						cboFractionationType.Text = _FIXED_VOL_FRACTIONATION;
					}
				}
				// EnableDisableFractionationVolumesAndDestinations runs with IgnoreEvents set, so
				// it refreshes the limit labels again after the callbacks above.
				mCallback.UpdateMaxNoOfFractions(radCollectInOutletValve.Checked);
				EnableDisableFractionationVolumesAndDestinations();
			}
			UpdatePhaseDataExchangeItems();
			IgnoreEvents = oldIgnoreEvents;
			// The method is marked dirty only for a user-triggered change, not during a
			// programmatic load.
			if (!IgnoreEvents)
			{
				mCallback.SetDirtyFlag();
			}
		}

		public void UpdateFractionationSettingFromPhaseExchangeData(bool isDuringInit = false)
		{
			// Casting through dynamic turns a missing (null) value into a null bool? and a boxed
			// bool into its value; any other type throws at run time. Only an explicit false
			// disables Continue Ongoing. For example, a previous phase that stops fractionation at
			// its end writes false.
			object val = mCallback.Handler.GetFromPreviousPhase("FractionationThroughPhase", false);
			bool? isTrigger = (bool?)(dynamic)val;
			radCollectContinue.Enabled = (isTrigger.HasValue && isTrigger.Value) || !isTrigger.HasValue;
		}

		#endregion Public functions
		#region Private functions

		/// <summary>
		/// Update data in PhaseDataExchanger
		/// </summary>
		private void UpdatePhaseDataExchangeItems()
		{
			// Writes true only when an active option is chosen and "stop at end of phase" is
			// unchecked. Outlet with the box unchecked gives true; Continue with the box checked
			// gives false; Off always gives false.
			if (radCollectInFrac.Checked || radCollectInOutletValve.Checked || radCollectContinue.Checked)
			{
				mCallback.Handler.PhaseAPI.SetPhaseValue(mCallback.Handler.PhaseBlockName, "FractionationThroughPhase", !chkIncludeFractionationStop.Checked);
			}
			else
			{
				mCallback.Handler.PhaseAPI.SetPhaseValue(mCallback.Handler.PhaseBlockName, "FractionationThroughPhase", false);
			}
		}

		/// <summary>
		/// Show Panel for selected fractionation alternative and hide other panels
		/// </summary>
		/// <param name="fractionCollector"></param>
		/// <param name="outletFractionation"></param>
		/// <param name="continueOngoing"></param>
		/// <param name="noFractionation"></param>
		private void SetVisibleFractionationSettingsPanel(bool fractionCollector, bool outletFractionation, bool continueOngoing, bool noFractionation)
		{
			// Each panel's Enabled follows its Visible, so the controls on hidden overlapping
			// panels are disabled too. Collector and outlet share one panel, and if no option is
			// checked all three are hidden.
			pnlCollectFrac.Visible = (fractionCollector || outletFractionation);
			pnlCollectContinue.Visible = continueOngoing;
			pnlCollectOff.Visible = noFractionation;
			pnlCollectFrac.Enabled = (fractionCollector || outletFractionation);
			pnlCollectContinue.Enabled = continueOngoing;
			pnlCollectOff.Enabled = noFractionation;
		}

		#endregion Private functions
		#region UI event handling
		/// <summary>
		/// Event handler for cboCollectInFrac.SelectedIndexChanged
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void cboCollectInFrac_SelectedIndexChanged(object sender, EventArgs e)
		{
			// Switching between collector 1 and 2 reruns the whole option logic, which rebuilds
			// the type list and the limits. As in every handler here, exceptions go to the
			// callback instead of leaving the event.
			if (IgnoreEvents)
			{
				return;
			}
			try
			{
				ChangeFractionationOption();
			}
			catch (Exception ex)
			{
				mCallback.HandleException(ex);
			}

		}

		/// <summary>
		/// Event handler for cboFractionationDestination.SelectedIndexChanged
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void cboFractionationDestination_SelectedIndexChanged(object sender, EventArgs e)
		{
			if (IgnoreEvents)
			{
				return;
			}
			try
			{
				// The collector limit depends on the chosen destination, while the outlet limit
				// does not. Both labels are refreshed because the callback may change either
				// range.
				if (radCollectInFrac.Checked)
				{
					mCallback.UpdateFracVolumeLimit(cboFractionationDestination.Text);
				}
				else if (radCollectInOutletValve.Checked)
				{
					mCallback.SetOutletVolumeLimit();
				}

				lblFixedFractionationVolumeLimits.Text = txtFixedFractionationVolume.GetRangeAsString();
				lblMaxPeakFractionationVolumeLimits.Text = txtMaxPeakFractionationVolume.GetRangeAsString();

				mCallback.SetDirtyFlag();
			}
			catch (Exception ex)
			{
				mCallback.HandleException(ex);
			}

		}

		/// <summary>
		/// Event handler for cboPeakFractionationDestination.SelectedIndexChange
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void cboPeakFractionationDestination_SelectedIndexChanged(object sender, EventArgs e)
		{
			if (IgnoreEvents)
			{
				return;
			}
			try
			{
				if (radCollectInFrac.Checked)
				{
					mCallback.UpdatePeakVolumeLimit(cboPeakFractionationDestination.Text);
				}
				else if (radCollectInOutletValve.Checked)
				{
					mCallback.SetOutletVolumeLimit();
				}

				lblMaxPeakFractionationVolumeLimits.Text = txtMaxPeakFractionationVolume.GetRangeAsString();

				// Marks dirty only if the method is not dirty yet and the type uses a fixed or
				// peak volume. For example, under "Fixed outlet" a change of peak destination does
				// not mark it dirty.
				if (!mCallback.GetDirtyFlag())
				{   // The object dirty flag is called if, the changes resulted in a change in fractionation volume or fractionation destination...
					bool fix = _FIXED_VOL_FRACTIONATION.Equals(cboFractionationType.Text) ||
						_FIXED_VOL_PEAK_FRACTIONATION.Equals(cboFractionationType.Text);
					bool peak = _PEAK_FRACTIONATION.Equals(cboFractionationType.Text) ||
						_FIXED_VOL_PEAK_FRACTIONATION.Equals(cboFractionationType.Text);

					if (radCollectInOutletValve.Checked)
					{
						if (fix) { mCallback.SetDirtyFlag(); }
						if (peak) { mCallback.SetDirtyFlag(); }
					}
					else if (radCollectInFrac.Checked)
					{
						if (fix) { mCallback.SetDirtyFlag(); }
						if (peak) { mCallback.SetDirtyFlag(); }
					}
				}
			}
			catch (Exception ex)
			{
				mCallback.HandleException(ex);
			}
		}

		/// <summary>
		/// Event handler for cboFractionationType.SelectedIndexChanged
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void cboFractionationType_SelectedIndexChanged(object sender, EventArgs e)
		{
			if (IgnoreEvents)
			{
				return;
			}
			try
			{
				// For a peak type, the peak dialog is reloaded from the stored settings in Data,
				// so it shows the last saved peak values and not unsaved edits.
				EnableDisableFractionationVolumesAndDestinations();
				if (_FIXED_VOL_PEAK_FRACTIONATION.Equals(cboFractionationType.Text)
					|| _PEAK_FRACTIONATION.Equals(cboFractionationType.Text))
				{
					mPeakFractionationSettingsDialog.UpdateControlProperties(Data.PeakFractionationSettingsData);
				}
				mCallback.SetDirtyFlag();
			}
			catch (Exception ex)
			{
				mCallback.HandleException(ex);
			}

		}

		/// <summary>
		/// Controls UI Elements according to current Fractionation Type settings
		/// </summary>
		private void EnableDisableFractionationVolumesAndDestinations()
		{
			// The limit labels are refreshed only on programmatic passes.
			if (IgnoreEvents)
			{
				lblFixedFractionationVolumeLimits.Text = txtFixedFractionationVolume.GetRangeAsString();
				lblMaxPeakFractionationVolumeLimits.Text = txtMaxPeakFractionationVolume.GetRangeAsString();
			}

			bool fix = _FIXED_VOL_FRACTIONATION.Equals(cboFractionationType.Text) ||
				_FIXED_VOL_PEAK_FRACTIONATION.Equals(cboFractionationType.Text);
			bool peak = _PEAK_FRACTIONATION.Equals(cboFractionationType.Text) ||
				_FIXED_VOL_PEAK_FRACTIONATION.Equals(cboFractionationType.Text);
			bool fixedOutlet = string.Equals (_FIXED_OUTLET, cboFractionationType.Text);
			bool useOutlet = radCollectInOutletValve.Checked;
			// useFrac depends only on the combo text, not on the radio. With "Fraction collector
			// 2" selected and the collector option on, both destination combos stay disabled while
			// the volume fields still follow the type.
			bool useFrac = _FRAC1.Equals(cboCollectInFrac.Text);

			txtFixedFractionationVolume.Enabled = fix;
			lblFixedFractionationVolume.Enabled = fix;
			lblFixedFractionationVolumeUnit.Enabled = fix;
			lblFixedFractionationVolumeLimits.Enabled = fix;
			// Worked case: outlet with "Fixed outlet" gives fix false and fixedOutlet true. The
			// fixed volume stays disabled, the destination combo is enabled, the peak controls are
			// disabled and Advanced is disabled.
			cboFractionationDestination.Enabled 
				= (fix && useFrac) || (fix && useOutlet) || (fixedOutlet && useOutlet);
			lblFractionationDestination.Enabled 
				= (fix && useFrac) ||( fix && useOutlet) || (fixedOutlet && useOutlet);

			txtMaxPeakFractionationVolume.Enabled = peak;
			lblMaxPeakFractionationVolume.Enabled = peak;
			lblMaxPeakFractionationVolumeUnit.Enabled = peak;
			lblMaxPeakFractionationVolumeLimits.Enabled = peak;
			cboPeakFractionationDestination.Enabled = (peak && useFrac) || (peak && useOutlet && !fixedOutlet); 
			lblPeakFractionationDestination.Enabled = (peak && useFrac) || (peak && useOutlet && !fixedOutlet);
			btnPeakFractionationSettings.Enabled = peak;
			// Advanced is enabled only for a fixed or peak type that has a usable target, meaning
			// collector 1 or the outlet, but not "Fixed outlet".
			if ((fix && useFrac) || (fix && useOutlet && !fixedOutlet) || (peak && useFrac) || ((peak && useOutlet) && !fixedOutlet))
			{
				btnAdvanced.Enabled = true;
			}
			else
			{
				btnAdvanced.Enabled = false;
			}
		}

		/// <summary>
		/// Event handler for event radCollectOff.CheckedChanged.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void radCollectOff_CheckedChanged(object sender, EventArgs e)
		{
			// Switching options raises CheckedChanged on both the button that was unchecked and
			// the one that was checked. The Checked guard makes ChangeFractionationOption run
			// once, for the newly checked button. The three handlers below follow the same
			// pattern.
			if (IgnoreEvents) return;
			if (!radCollectOff.Checked) return;
			try
			{
				ChangeFractionationOption();
			}
			catch (Exception ex)
			{
				mCallback.HandleException(ex);
			}
		}

		/// <summary>
		/// Event handler for event radCollectContinue.CheckedChanged.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void radCollectContinue_CheckedChanged(object sender, EventArgs e)
		{
			if (IgnoreEvents) return;
			if (!radCollectContinue.Checked) return;
			try
			{
				ChangeFractionationOption();
			}
			catch (Exception ex)
			{
				mCallback.HandleException(ex);
			}
		}

		/// <summary>
		/// Event handler for event radCollectInOutletValve.CheckedChanged.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void radCollectInOutletValve_CheckedChanged(object sender, EventArgs e)
		{
			if (IgnoreEvents) return;
			if (!radCollectInOutletValve.Checked) return;
			try
			{
				ChangeFractionationOption();
			}
			catch (Exception ex)
			{
				mCallback.HandleException(ex);
			}
		}

		/// <summary>
		/// Event handler for event radCollectInFrac.CheckedChanged.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void radCollectInFrac_CheckedChanged(object sender, EventArgs e)
		{
			if (IgnoreEvents) return;
			if (!radCollectInFrac.Checked) return;
			try
			{
				ChangeFractionationOption();
			}
			catch (Exception ex)
			{
				mCallback.HandleException(ex);
			}
		}

		/// <summary>
		/// Verify control value
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void txtFixedFractionationVolume_Validated(object sender, EventArgs e)
		{
			try
			{
				// Unlike the combo handlers, this handler has no IgnoreEvents check. It marks
				// dirty only for the collector or outlet option, and only if the method is not
				// already dirty.
				if (!mCallback.GetDirtyFlag())
				{   // The object dirty flag is called if the change in text box resulted in change in fractionation volume...
					if (radCollectInOutletValve.Checked)
					{
						mCallback.SetDirtyFlag();
					}
					else if (radCollectInFrac.Checked)
					{
						mCallback.SetDirtyFlag();
					}
				}
			}
			catch (Exception ex)
			{
				mCallback.HandleException(ex);
			}
		}

		/// <summary>
		/// Verify control value
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void txtMaxPeakFractionationVolume_Validated(object sender, EventArgs e)
		{
			try
			{
				if (!mCallback.GetDirtyFlag())
				{   // The object dirty flag is called if the change in text box resulted in change in fractionation volume...
					if (radCollectInOutletValve.Checked)
					{
						mCallback.SetDirtyFlag();
					}
					else if (radCollectInFrac.Checked)
					{
						mCallback.SetDirtyFlag();
					}

				}
			}
			catch (Exception ex)
			{
				mCallback.HandleException(ex);
			}
		}

		/// <summary>
		/// Click event handler for event btnPeakFractionationSettings.Click.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void btnPeakFractionationSettings_Click(object sender, EventArgs e)
		{
			try
			{
				// The dialog is loaded from Data before it is shown, so Cancel discards the edits.
				// OK copies them back and marks the method dirty.
				mPeakFractionationSettingsDialog.UpdateControlProperties(Data.PeakFractionationSettingsData);
				if (mPeakFractionationSettingsDialog.ShowDialog() == DialogResult.OK)
				{
					Data.PeakFractionationSettingsData = mPeakFractionationSettingsDialog.UpdateAndGetPropertyData();
					mCallback.SetDirtyFlag();
				}
			}
			catch (Exception ex)
			{
				mCallback.HandleException(ex);
			}
		}

		/// <summary>
		/// Click event handler for event btnAdvanced.Click.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void btnAdvanced_Click(object sender, EventArgs e)
		{
			try
			{
				mAdvancedFractionationSettingsDialog.UpdateControlProperties(Data.AdvancedFractionationSettingsData);
				// The dialog adjusts its own controls for outlet versus collector use before it is
				// shown centered over this control.
				mAdvancedFractionationSettingsDialog.EnableDisableControls(radCollectInOutletValve.Checked);
				mAdvancedFractionationSettingsDialog.StartPosition = FormStartPosition.CenterParent;

				if (mAdvancedFractionationSettingsDialog.ShowDialog(this) == DialogResult.OK)
				{
					Data.AdvancedFractionationSettingsData = mAdvancedFractionationSettingsDialog.UpdateAndGetPropertyData();
					mCallback.SetDirtyFlag();
				}
			}
			catch (Exception ex)
			{
				mCallback.HandleException(ex);
			}
		}

		/// <summary>
		/// Fired when user select/deselect Include fractionation stop setting.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void chkIncludeFractionationStop_CheckedChanged(object sender, EventArgs e)
		{
			if (IgnoreEvents)
			{
				return;
			}
			try
			{
				// Toggling the box matters for dirtiness only while an active option is chosen.
				// The phase value is republished in every case, so Off still writes false.
				if (radCollectInFrac.Checked || radCollectInOutletValve.Checked || radCollectContinue.Checked) 
				{ // Only for frac, outlet valve or continue ongoing
					if (!mCallback.GetDirtyFlag())
					{
						mCallback.SetDirtyFlag();
					}
				}
				UpdatePhaseDataExchangeItems();
			}
			catch (Exception ex)
			{
				mCallback.HandleException(ex);
			}
		}

		/// <summary>
		/// Update the default minimum peak width with the provided value
		/// </summary>
		/// <param name="newDefaultMinPeakWidth"></param>
		internal void UpdateDefaultMinPeakWidth(float newDefaultMinPeakWidth)
		{
			// Passes whether the last loaded or read data uses peak fractionation, not the current
			// combo selection.
			mPeakFractionationSettingsDialog.UpdateDefaultMinPeakWidth(newDefaultMinPeakWidth, Data.IsPeakFractionation);
		}

		#endregion UI event handling

		#region Component Designer generated code

		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		/// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
		protected override void Dispose(bool disposing)
		{
			// The designer container is released only on explicit disposal; the base class then
			// disposes the child controls.
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            this.lblFractionationDestination = new MimeraLabel();
            this.cboFractionationDestination = new MimeraReadOnlyComboBox();
            this.cboFractionationType = new MimeraReadOnlyComboBox();
            this.txtFixedFractionationVolume = new MimeraFloatInputBox();
            this.txtMaxPeakFractionationVolume = new MimeraFloatInputBox();
            this.lblFractionationType = new MimeraLabel();
            this.lblFixedFractionationVolume = new MimeraLabel();
            this.lblFixedFractionationVolumeUnit = new MimeraLabel();
            this.lblMaxPeakFractionationVolume = new MimeraLabel();
            this.lblMaxPeakFractionationVolumeUnit = new MimeraLabel();
            this.btnAdvanced = new MimeraButton();
            this.btnPeakFractionationSettings = new MimeraButton();
            this.cboPeakFractionationDestination = new MimeraReadOnlyComboBox();
            this.lblPeakFractionationDestination = new MimeraLabel();
            this.lblMaxPeakFractionationVolumeLimits = new MimeraLabel();
            this.lblFixedFractionationVolumeLimits = new MimeraLabel();
            this.radCollectOff = new MimeraRadioButton();
            this.radCollectInFrac = new MimeraRadioButton();
            this.radCollectInOutletValve = new MimeraRadioButton();
            this.lblFractionationHeading = new MimeraLabel();
            this.cboCollectInFrac = new MimeraReadOnlyComboBox();
            this.pnlFractionationSettings = new System.Windows.Forms.Panel();
            this.pnlCollectContinue = new System.Windows.Forms.Panel();
            this.lblCollectContinueInfo = new MimeraLabel();
            this.pnlCollectOff = new System.Windows.Forms.Panel();
            this.lblCollectOffInfo = new MimeraLabel();
            this.chkIncludeFractionationStop = new MimeraCheckBox();
            this.pnlCollectFrac = new System.Windows.Forms.Panel();
            this.radCollectContinue = new MimeraRadioButton();
            this.pnlFractionationSettings.SuspendLayout();
            this.pnlCollectContinue.SuspendLayout();
            this.pnlCollectOff.SuspendLayout();
            this.pnlCollectFrac.SuspendLayout();
            this.SuspendLayout();
            // 
            // lblFractionationDestination
            // 
            this.lblFractionationDestination.AutoSize = true;
            this.lblFractionationDestination.Location = new System.Drawing.Point(-2, 38);
            this.lblFractionationDestination.Name = "lblFractionationDestination";
            this.lblFractionationDestination.Size = new System.Drawing.Size(152, 17);
            this.lblFractionationDestination.TabIndex = 2;
            this.lblFractionationDestination.Text = "Fractionation Destination";
            // 
            // cboFractionationDestination
            // 
            this.cboFractionationDestination.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboFractionationDestination.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboFractionationDestination.FormattingEnabled = true;
            this.cboFractionationDestination.Items.AddRange(new object[] {
            "96 deep well microplate",
            "24 deep well microplate",
            "96 well microplate",
            "12 mm tubes",
            "18 mm tubes",
            "30 mm tubes"});
            this.cboFractionationDestination.Location = new System.Drawing.Point(184, 34);
            this.cboFractionationDestination.Name = "cboFractionationDestination";
            this.cboFractionationDestination.Size = new System.Drawing.Size(315, 26);
            this.cboFractionationDestination.TabIndex = 3;
            this.cboFractionationDestination.SelectedIndexChanged += new System.EventHandler(this.cboFractionationDestination_SelectedIndexChanged);
            // 
            // cboFractionationType
            // 
            this.cboFractionationType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboFractionationType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboFractionationType.FormattingEnabled = true;
            this.cboFractionationType.Location = new System.Drawing.Point(184, 0);
            this.cboFractionationType.Name = "cboFractionationType";
            this.cboFractionationType.Size = new System.Drawing.Size(315, 26);
            this.cboFractionationType.TabIndex = 1;
            this.cboFractionationType.SelectedIndexChanged += new System.EventHandler(this.cboFractionationType_SelectedIndexChanged);
            // 
            // txtFixedFractionationVolume
            // 
            this.txtFixedFractionationVolume.AcceptsReturn = true;
            this.txtFixedFractionationVolume.AllowedCharacters = "0123456789-+.";
            this.txtFixedFractionationVolume.AllowNull = true;
            this.txtFixedFractionationVolume.CausesValidation = false;
            this.txtFixedFractionationVolume.Decimals = 1;
            this.txtFixedFractionationVolume.DefaultValue = 0F;
            this.txtFixedFractionationVolume.DisableAcceptButtonOnEdit = false;
            this.txtFixedFractionationVolume.FloatValue = 0F;
            this.txtFixedFractionationVolume.ForceRange = false;
            this.txtFixedFractionationVolume.InvertAllowedCharacters = false;
            this.txtFixedFractionationVolume.IsDirty = false;
            this.txtFixedFractionationVolume.Location = new System.Drawing.Point(184, 102);
            this.txtFixedFractionationVolume.MaxLength = 32767;
            this.txtFixedFractionationVolume.MaxValue = 100F;
            this.txtFixedFractionationVolume.MinLength = 1;
            this.txtFixedFractionationVolume.MinValue = 0F;
            this.txtFixedFractionationVolume.Name = "txtFixedFractionationVolume";
            this.txtFixedFractionationVolume.Padding = new System.Windows.Forms.Padding(1);
            this.txtFixedFractionationVolume.ParameterName = "Fixed fractionation volume";
            this.txtFixedFractionationVolume.ReadOnly = false;
            this.txtFixedFractionationVolume.Size = new System.Drawing.Size(50, 26);
            this.txtFixedFractionationVolume.SuppressTooltipDisplay = false;
            this.txtFixedFractionationVolume.TabIndex = 7;
            this.txtFixedFractionationVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtFixedFractionationVolume.ValidationTooltipText = "Min: 0.0\nMax: 100.0\nDecimals: 1";
            this.txtFixedFractionationVolume.Value = 0F;
            this.txtFixedFractionationVolume.Validated += new System.EventHandler(this.txtFixedFractionationVolume_Validated);
            // 
            // txtMaxPeakFractionationVolume
            // 
            this.txtMaxPeakFractionationVolume.AcceptsReturn = true;
            this.txtMaxPeakFractionationVolume.AllowedCharacters = "0123456789-+.";
            this.txtMaxPeakFractionationVolume.AllowNull = true;
            this.txtMaxPeakFractionationVolume.CausesValidation = false;
            this.txtMaxPeakFractionationVolume.Decimals = 1;
            this.txtMaxPeakFractionationVolume.DefaultValue = 0F;
            this.txtMaxPeakFractionationVolume.DisableAcceptButtonOnEdit = false;
            this.txtMaxPeakFractionationVolume.FloatValue = 0F;
            this.txtMaxPeakFractionationVolume.ForceRange = false;
            this.txtMaxPeakFractionationVolume.InvertAllowedCharacters = false;
            this.txtMaxPeakFractionationVolume.IsDirty = false;
            this.txtMaxPeakFractionationVolume.Location = new System.Drawing.Point(184, 136);
            this.txtMaxPeakFractionationVolume.MaxLength = 32767;
            this.txtMaxPeakFractionationVolume.MaxValue = 100F;
            this.txtMaxPeakFractionationVolume.MinLength = 1;
            this.txtMaxPeakFractionationVolume.MinValue = 0F;
            this.txtMaxPeakFractionationVolume.Name = "txtMaxPeakFractionationVolume";
            this.txtMaxPeakFractionationVolume.Padding = new System.Windows.Forms.Padding(1);
            this.txtMaxPeakFractionationVolume.ParameterName = "Peak fractionation volume";
            this.txtMaxPeakFractionationVolume.ReadOnly = false;
            this.txtMaxPeakFractionationVolume.Size = new System.Drawing.Size(50, 26);
            this.txtMaxPeakFractionationVolume.SuppressTooltipDisplay = false;
            this.txtMaxPeakFractionationVolume.TabIndex = 11;
            this.txtMaxPeakFractionationVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtMaxPeakFractionationVolume.ValidationTooltipText = "Min: 0.0\nMax: 100.0\nDecimals: 1";
            this.txtMaxPeakFractionationVolume.Value = 0F;
            this.txtMaxPeakFractionationVolume.Validated += new System.EventHandler(this.txtMaxPeakFractionationVolume_Validated);
            // 
            // lblFractionationType
            // 
            this.lblFractionationType.AutoSize = true;
            this.lblFractionationType.Location = new System.Drawing.Point(-2, 4);
            this.lblFractionationType.Name = "lblFractionationType";
            this.lblFractionationType.Size = new System.Drawing.Size(114, 17);
            this.lblFractionationType.TabIndex = 0;
            this.lblFractionationType.Text = "Fractionation Type";
            // 
            // lblFixedFractionationVolume
            // 
            this.lblFixedFractionationVolume.AutoSize = true;
            this.lblFixedFractionationVolume.Location = new System.Drawing.Point(-2, 106);
            this.lblFixedFractionationVolume.Name = "lblFixedFractionationVolume";
            this.lblFixedFractionationVolume.Size = new System.Drawing.Size(164, 17);
            this.lblFixedFractionationVolume.TabIndex = 6;
            this.lblFixedFractionationVolume.Text = "Fixed Fractionation Volume";
            // 
            // lblFixedFractionationVolumeUnit
            // 
            this.lblFixedFractionationVolumeUnit.AutoSize = true;
            this.lblFixedFractionationVolumeUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblFixedFractionationVolumeUnit.Location = new System.Drawing.Point(236, 109);
            this.lblFixedFractionationVolumeUnit.Name = "lblFixedFractionationVolumeUnit";
            this.lblFixedFractionationVolumeUnit.Size = new System.Drawing.Size(19, 13);
            this.lblFixedFractionationVolumeUnit.TabIndex = 8;
            this.lblFixedFractionationVolumeUnit.Text = "ml";
            // 
            // lblMaxPeakFractionationVolume
            // 
            this.lblMaxPeakFractionationVolume.AutoSize = true;
            this.lblMaxPeakFractionationVolume.Location = new System.Drawing.Point(-2, 140);
            this.lblMaxPeakFractionationVolume.Name = "lblMaxPeakFractionationVolume";
            this.lblMaxPeakFractionationVolume.Size = new System.Drawing.Size(161, 17);
            this.lblMaxPeakFractionationVolume.TabIndex = 10;
            this.lblMaxPeakFractionationVolume.Text = "Peak Fractionation Volume";
            // 
            // lblMaxPeakFractionationVolumeUnit
            // 
            this.lblMaxPeakFractionationVolumeUnit.AutoSize = true;
            this.lblMaxPeakFractionationVolumeUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblMaxPeakFractionationVolumeUnit.Location = new System.Drawing.Point(236, 143);
            this.lblMaxPeakFractionationVolumeUnit.Name = "lblMaxPeakFractionationVolumeUnit";
            this.lblMaxPeakFractionationVolumeUnit.Size = new System.Drawing.Size(19, 13);
            this.lblMaxPeakFractionationVolumeUnit.TabIndex = 12;
            this.lblMaxPeakFractionationVolumeUnit.Text = "ml";
            // 
            // btnAdvanced
            // 
            this.btnAdvanced.DisplayFocusCues = false;
            this.btnAdvanced.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(117)))), ((int)(((byte)(95)))));
            this.btnAdvanced.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(207)))), ((int)(((byte)(197)))));
            this.btnAdvanced.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(231)))), ((int)(((byte)(226)))));
            this.btnAdvanced.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnAdvanced.Location = new System.Drawing.Point(349, 100);
            this.btnAdvanced.Name = "btnAdvanced";
            this.btnAdvanced.PrimaryButtonStyle = false;
            this.btnAdvanced.Size = new System.Drawing.Size(150, 30);
            this.btnAdvanced.TabIndex = 14;
            this.btnAdvanced.Text = "Advanced Settings...";
            this.btnAdvanced.UseVisualStyleBackColor = true;
            this.btnAdvanced.Click += new System.EventHandler(this.btnAdvanced_Click);
            // 
            // btnPeakFractionationSettings
            // 
            this.btnPeakFractionationSettings.DisplayFocusCues = false;
            this.btnPeakFractionationSettings.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(117)))), ((int)(((byte)(95)))));
            this.btnPeakFractionationSettings.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(207)))), ((int)(((byte)(197)))));
            this.btnPeakFractionationSettings.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(231)))), ((int)(((byte)(226)))));
            this.btnPeakFractionationSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnPeakFractionationSettings.Location = new System.Drawing.Point(349, 134);
            this.btnPeakFractionationSettings.Name = "btnPeakFractionationSettings";
            this.btnPeakFractionationSettings.PrimaryButtonStyle = false;
            this.btnPeakFractionationSettings.Size = new System.Drawing.Size(150, 30);
            this.btnPeakFractionationSettings.TabIndex = 15;
            this.btnPeakFractionationSettings.Text = "Peak Frac Settings...";
            this.btnPeakFractionationSettings.UseVisualStyleBackColor = true;
            this.btnPeakFractionationSettings.Click += new System.EventHandler(this.btnPeakFractionationSettings_Click);
            // 
            // cboPeakFractionationDestination
            // 
            this.cboPeakFractionationDestination.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboPeakFractionationDestination.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboPeakFractionationDestination.FormattingEnabled = true;
            this.cboPeakFractionationDestination.Items.AddRange(new object[] {
            "96 deep well microplate",
            "24 deep well microplate",
            "96 well microplate",
            "12 mm tubes",
            "18 mm tubes",
            "30 mm tubes"});
            this.cboPeakFractionationDestination.Location = new System.Drawing.Point(184, 68);
            this.cboPeakFractionationDestination.Name = "cboPeakFractionationDestination";
            this.cboPeakFractionationDestination.Size = new System.Drawing.Size(315, 26);
            this.cboPeakFractionationDestination.TabIndex = 5;
            this.cboPeakFractionationDestination.SelectedIndexChanged += new System.EventHandler(this.cboPeakFractionationDestination_SelectedIndexChanged);
            // 
            // lblPeakFractionationDestination
            // 
            this.lblPeakFractionationDestination.AutoSize = true;
            this.lblPeakFractionationDestination.Location = new System.Drawing.Point(-2, 72);
            this.lblPeakFractionationDestination.Name = "lblPeakFractionationDestination";
            this.lblPeakFractionationDestination.Size = new System.Drawing.Size(183, 17);
            this.lblPeakFractionationDestination.TabIndex = 4;
            this.lblPeakFractionationDestination.Text = "Peak Fractionation Destination";
            // 
            // lblMaxPeakFractionationVolumeLimits
            // 
            this.lblMaxPeakFractionationVolumeLimits.AutoSize = true;
            this.lblMaxPeakFractionationVolumeLimits.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblMaxPeakFractionationVolumeLimits.Location = new System.Drawing.Point(260, 143);
            this.lblMaxPeakFractionationVolumeLimits.Name = "lblMaxPeakFractionationVolumeLimits";
            this.lblMaxPeakFractionationVolumeLimits.Size = new System.Drawing.Size(27, 13);
            this.lblMaxPeakFractionationVolumeLimits.TabIndex = 13;
            this.lblMaxPeakFractionationVolumeLimits.Text = "(x-x)";
            // 
            // lblFixedFractionationVolumeLimits
            // 
            this.lblFixedFractionationVolumeLimits.AutoSize = true;
            this.lblFixedFractionationVolumeLimits.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblFixedFractionationVolumeLimits.Location = new System.Drawing.Point(260, 109);
            this.lblFixedFractionationVolumeLimits.Name = "lblFixedFractionationVolumeLimits";
            this.lblFixedFractionationVolumeLimits.Size = new System.Drawing.Size(27, 13);
            this.lblFixedFractionationVolumeLimits.TabIndex = 9;
            this.lblFixedFractionationVolumeLimits.Text = "(x-x)";
            // 
            // radCollectOff
            // 
            this.radCollectOff.AutoSize = true;
            this.radCollectOff.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radCollectOff.Location = new System.Drawing.Point(0, 134);
            this.radCollectOff.Name = "radCollectOff";
            this.radCollectOff.Size = new System.Drawing.Size(125, 21);
            this.radCollectOff.TabIndex = 4;
            this.radCollectOff.TabStop = true;
            this.radCollectOff.Text = "No Fractionation";
            this.radCollectOff.UseVisualStyleBackColor = true;
            this.radCollectOff.CheckedChanged += new System.EventHandler(this.radCollectOff_CheckedChanged);
            // 
            // radCollectInFrac
            // 
            this.radCollectInFrac.AutoSize = true;
            this.radCollectInFrac.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radCollectInFrac.Location = new System.Drawing.Point(0, 23);
            this.radCollectInFrac.Name = "radCollectInFrac";
            this.radCollectInFrac.Size = new System.Drawing.Size(130, 21);
            this.radCollectInFrac.TabIndex = 1;
            this.radCollectInFrac.TabStop = true;
            this.radCollectInFrac.Text = "Fraction Collector";
            this.radCollectInFrac.UseVisualStyleBackColor = true;
            this.radCollectInFrac.CheckedChanged += new System.EventHandler(this.radCollectInFrac_CheckedChanged);
            // 
            // radCollectInOutletValve
            // 
            this.radCollectInOutletValve.AutoSize = true;
            this.radCollectInOutletValve.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radCollectInOutletValve.Location = new System.Drawing.Point(0, 80);
            this.radCollectInOutletValve.Name = "radCollectInOutletValve";
            this.radCollectInOutletValve.Size = new System.Drawing.Size(97, 21);
            this.radCollectInOutletValve.TabIndex = 2;
            this.radCollectInOutletValve.TabStop = true;
            this.radCollectInOutletValve.Text = "Outlet Valve";
            this.radCollectInOutletValve.UseVisualStyleBackColor = true;
            this.radCollectInOutletValve.CheckedChanged += new System.EventHandler(this.radCollectInOutletValve_CheckedChanged);
            // 
            // lblFractionationHeading
            // 
            this.lblFractionationHeading.AutoSize = true;
            this.lblFractionationHeading.FontType = MimeraLabel.LabelFontType.RegularHighlight;
            this.lblFractionationHeading.Location = new System.Drawing.Point(-2, 0);
            this.lblFractionationHeading.Name = "lblFractionationHeading";
            this.lblFractionationHeading.Size = new System.Drawing.Size(144, 17);
            this.lblFractionationHeading.TabIndex = 0;
            this.lblFractionationHeading.Text = "&Fractionation Settings";
            // 
            // cboCollectInFrac
            // 
            this.cboCollectInFrac.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboCollectInFrac.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboCollectInFrac.FormattingEnabled = true;
            this.cboCollectInFrac.Items.AddRange(new object[] {
            "96 deep well microplate",
            "24 deep well microplate",
            "96 well microplate",
            "12 mm tubes",
            "18 mm tubes",
            "30 mm tubes"});
            this.cboCollectInFrac.Location = new System.Drawing.Point(0, 48);
            this.cboCollectInFrac.Name = "cboCollectInFrac";
            this.cboCollectInFrac.Size = new System.Drawing.Size(152, 26);
            this.cboCollectInFrac.TabIndex = 5;
            this.cboCollectInFrac.SelectedIndexChanged += new System.EventHandler(this.cboCollectInFrac_SelectedIndexChanged);
            // 
            // pnlFractionationSettings
            // 
            this.pnlFractionationSettings.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(247)))), ((int)(((byte)(247)))), ((int)(((byte)(247)))));
            this.pnlFractionationSettings.Controls.Add(this.pnlCollectContinue);
            this.pnlFractionationSettings.Controls.Add(this.pnlCollectOff);
            this.pnlFractionationSettings.Controls.Add(this.chkIncludeFractionationStop);
            this.pnlFractionationSettings.Controls.Add(this.pnlCollectFrac);
            this.pnlFractionationSettings.Location = new System.Drawing.Point(172, 23);
            this.pnlFractionationSettings.Name = "pnlFractionationSettings";
            this.pnlFractionationSettings.Size = new System.Drawing.Size(531, 225);
            this.pnlFractionationSettings.TabIndex = 6;
            // 
            // pnlCollectContinue
            // 
            this.pnlCollectContinue.BackColor = System.Drawing.Color.White;
            this.pnlCollectContinue.Controls.Add(this.lblCollectContinueInfo);
            this.pnlCollectContinue.Location = new System.Drawing.Point(437, 188);
            this.pnlCollectContinue.Name = "pnlCollectContinue";
            this.pnlCollectContinue.Size = new System.Drawing.Size(35, 26);
            this.pnlCollectContinue.TabIndex = 1;
            this.pnlCollectContinue.Visible = false;
            // 
            // lblCollectContinueInfo
            // 
            this.lblCollectContinueInfo.Location = new System.Drawing.Point(12, 12);
            this.lblCollectContinueInfo.Name = "lblCollectContinueInfo";
            this.lblCollectContinueInfo.Size = new System.Drawing.Size(439, 74);
            this.lblCollectContinueInfo.TabIndex = 0;
            this.lblCollectContinueInfo.Text = "The fractionation setting from the previous phase is maintained.\r\n\r\nNote that the " +
    "checkbox \'Stop fractionation at the end of this phase\' must be unchecked in the " +
    "preceding phase for this to be true.";
            // 
            // pnlCollectOff
            // 
            this.pnlCollectOff.BackColor = System.Drawing.Color.White;
            this.pnlCollectOff.Controls.Add(this.lblCollectOffInfo);
            this.pnlCollectOff.Location = new System.Drawing.Point(480, 188);
            this.pnlCollectOff.Name = "pnlCollectOff";
            this.pnlCollectOff.Size = new System.Drawing.Size(35, 26);
            this.pnlCollectOff.TabIndex = 2;
            this.pnlCollectOff.Visible = false;
            // 
            // lblCollectOffInfo
            // 
            this.lblCollectOffInfo.Location = new System.Drawing.Point(12, 12);
            this.lblCollectOffInfo.Name = "lblCollectOffInfo";
            this.lblCollectOffInfo.Size = new System.Drawing.Size(439, 96);
            this.lblCollectOffInfo.TabIndex = 0;
            this.lblCollectOffInfo.Text = "Select this option if no fractions are to be collected.";
            // 
            // chkIncludeFractionationStop
            // 
            this.chkIncludeFractionationStop.AutoSize = true;
            this.chkIncludeFractionationStop.FlatAppearance.BorderSize = 0;
            this.chkIncludeFractionationStop.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkIncludeFractionationStop.Location = new System.Drawing.Point(16, 188);
            this.chkIncludeFractionationStop.Name = "chkIncludeFractionationStop";
            this.chkIncludeFractionationStop.Size = new System.Drawing.Size(273, 21);
            this.chkIncludeFractionationStop.TabIndex = 3;
            this.chkIncludeFractionationStop.Text = "Stop Fractionation at the end of this Phase";
            this.chkIncludeFractionationStop.UseVisualStyleBackColor = true;
            this.chkIncludeFractionationStop.CheckedChanged += new System.EventHandler(this.chkIncludeFractionationStop_CheckedChanged);
            // 
            // pnlCollectFrac
            // 
            this.pnlCollectFrac.Controls.Add(this.cboPeakFractionationDestination);
            this.pnlCollectFrac.Controls.Add(this.cboFractionationType);
            this.pnlCollectFrac.Controls.Add(this.lblFractionationType);
            this.pnlCollectFrac.Controls.Add(this.lblFixedFractionationVolumeUnit);
            this.pnlCollectFrac.Controls.Add(this.lblPeakFractionationDestination);
            this.pnlCollectFrac.Controls.Add(this.lblMaxPeakFractionationVolume);
            this.pnlCollectFrac.Controls.Add(this.lblFractionationDestination);
            this.pnlCollectFrac.Controls.Add(this.lblFixedFractionationVolume);
            this.pnlCollectFrac.Controls.Add(this.lblMaxPeakFractionationVolumeLimits);
            this.pnlCollectFrac.Controls.Add(this.lblMaxPeakFractionationVolumeUnit);
            this.pnlCollectFrac.Controls.Add(this.cboFractionationDestination);
            this.pnlCollectFrac.Controls.Add(this.txtMaxPeakFractionationVolume);
            this.pnlCollectFrac.Controls.Add(this.lblFixedFractionationVolumeLimits);
            this.pnlCollectFrac.Controls.Add(this.btnAdvanced);
            this.pnlCollectFrac.Controls.Add(this.txtFixedFractionationVolume);
            this.pnlCollectFrac.Controls.Add(this.btnPeakFractionationSettings);
            this.pnlCollectFrac.Location = new System.Drawing.Point(16, 16);
            this.pnlCollectFrac.Name = "pnlCollectFrac";
            this.pnlCollectFrac.Size = new System.Drawing.Size(499, 164);
            this.pnlCollectFrac.TabIndex = 0;
            // 
            // radCollectContinue
            // 
            this.radCollectContinue.AutoSize = true;
            this.radCollectContinue.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radCollectContinue.Location = new System.Drawing.Point(0, 107);
            this.radCollectContinue.Name = "radCollectContinue";
            this.radCollectContinue.Size = new System.Drawing.Size(134, 21);
            this.radCollectContinue.TabIndex = 3;
            this.radCollectContinue.TabStop = true;
            this.radCollectContinue.Text = "Continue Ongoing";
            this.radCollectContinue.UseVisualStyleBackColor = true;
            this.radCollectContinue.CheckedChanged += new System.EventHandler(this.radCollectContinue_CheckedChanged);
            // 
            // FractionationControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.radCollectContinue);
            this.Controls.Add(this.pnlFractionationSettings);
            this.Controls.Add(this.cboCollectInFrac);
            this.Controls.Add(this.radCollectOff);
            this.Controls.Add(this.radCollectInFrac);
            this.Controls.Add(this.radCollectInOutletValve);
            this.Controls.Add(this.lblFractionationHeading);
            this.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            this.Name = "FractionationControl";
            this.Size = new System.Drawing.Size(703, 248);
            this.pnlFractionationSettings.ResumeLayout(false);
            this.pnlFractionationSettings.PerformLayout();
            this.pnlCollectContinue.ResumeLayout(false);
            this.pnlCollectOff.ResumeLayout(false);
            this.pnlCollectFrac.ResumeLayout(false);
            this.pnlCollectFrac.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

		}
		#endregion Component Designer generated code
	}
}
