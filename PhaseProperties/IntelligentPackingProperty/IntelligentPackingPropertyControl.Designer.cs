using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using System;
using System.Windows.Forms;

namespace CydaTra.UNICORN.HIC.PhaseProperties.IntelligentPackingProperty
{
    public partial class IntelligentPackingPropertyControl
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.pnlGeneralPackingSetting = new System.Windows.Forms.Panel();
            this.radGEApprovedPacking = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraRadioButton();
            this.radCustomPackingSettings = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraRadioButton();
            this.pnlIPPhase = new System.Windows.Forms.Panel();
            this.pnlInformation = new System.Windows.Forms.Panel();
            this.lblSelectedMediumHeader = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblShowEstimatedTimeUntilBedContactWarningHeader = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblShowTargetBedHeight = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblShowTargetBedHeightHeader = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblSelectedMedium = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblShowEstimatedTimeUntilBedContactWarning = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtSlurryConcentration = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.radPackToSpecificBedHeight = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraRadioButton();
            this.lblSlurryConcentrationUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblSlurryConcentrationRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.radPackWithPackFactor = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraRadioButton();
            this.lblSlurryConcentration = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblPackingFactorRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.btnAcceptedCombinations = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraButton();
            this.lblPackFactor = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblFlowConditioningTime = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblAdapterVelocity = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.cboHydraulicColumnPosition = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
            this.txtAdapterVelocity = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.lblFlowConditioningTimeRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblAdapterVelocityUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblColumnPositionForHydraulicChamber = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblAdapterVelocityRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblFlowConditioningTimeUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtPackingFactor = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.btnConnectionDescription = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraButton();
            this.txtFlowConditioningTime = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.btnSlurryRecipe = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraButton();
            this.lblFlowConditioningFlowRate = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.cboInletForHydralicChamberLiquid = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
            this.txtFlowConditioningFlowRate = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.lblInletAHydralicLiquid = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblFlowConditioningFlowRateUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblInletForMobilePhase = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblFlowConditioningFlowRateRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblRangeOfPercentB = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.chkEnableFlowConditioning = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.lblPercentBUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtPercentB = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.chkSameInletsAsMain = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.lblInletB = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.cboInletB = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
            this.lblInletA = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.cboInletA = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
            this.chkFillSystemWithSelectedHydralicChamberLiquid = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.lblInletForHydralicChamberLiquid = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.ttCustomSettings = new System.Windows.Forms.ToolTip(this.components);
            this.lblIPPhaseNotAllowed = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.pnlGeneralPackingSetting.SuspendLayout();
            this.pnlIPPhase.SuspendLayout();
            this.pnlInformation.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlGeneralPackingSetting
            // 
            this.pnlGeneralPackingSetting.Controls.Add(this.radGEApprovedPacking);
            this.pnlGeneralPackingSetting.Controls.Add(this.radCustomPackingSettings);
            this.pnlGeneralPackingSetting.Location = new System.Drawing.Point(0, 0);
            this.pnlGeneralPackingSetting.Name = "pnlGeneralPackingSetting";
            this.pnlGeneralPackingSetting.Size = new System.Drawing.Size(412, 21);
            this.pnlGeneralPackingSetting.TabIndex = 0;
            // 
            // radGEApprovedPacking
            // 
            this.radGEApprovedPacking.AutoSize = true;
            this.radGEApprovedPacking.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radGEApprovedPacking.Location = new System.Drawing.Point(0, 0);
            this.radGEApprovedPacking.Name = "radGEApprovedPacking";
            this.radGEApprovedPacking.Size = new System.Drawing.Size(227, 21);
            this.radGEApprovedPacking.TabIndex = 0;
            this.radGEApprovedPacking.Text = "Standard Verified Packing Settings";
            this.radGEApprovedPacking.UseVisualStyleBackColor = true;
            this.radGEApprovedPacking.CheckedChanged += new System.EventHandler(this.radGEApprovedPacking_CheckedChanged);
            // 
            // radCustomPackingSettings
            // 
            this.radCustomPackingSettings.AutoSize = true;
            this.radCustomPackingSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radCustomPackingSettings.Location = new System.Drawing.Point(234, 0);
            this.radCustomPackingSettings.Name = "radCustomPackingSettings";
            this.radCustomPackingSettings.Size = new System.Drawing.Size(170, 21);
            this.radCustomPackingSettings.TabIndex = 1;
            this.radCustomPackingSettings.Text = "Custom Packing Settings";
            this.ttCustomSettings.SetToolTip(this.radCustomPackingSettings, "By changing custom packing parameters, your method will no longer be a standard v" +
        "erified packing method");
            this.radCustomPackingSettings.UseVisualStyleBackColor = true;
            // 
            // pnlIPPhase
            // 
            this.pnlIPPhase.Controls.Add(this.pnlInformation);
            this.pnlIPPhase.Controls.Add(this.txtSlurryConcentration);
            this.pnlIPPhase.Controls.Add(this.radPackToSpecificBedHeight);
            this.pnlIPPhase.Controls.Add(this.lblSlurryConcentrationUnit);
            this.pnlIPPhase.Controls.Add(this.lblSlurryConcentrationRange);
            this.pnlIPPhase.Controls.Add(this.radPackWithPackFactor);
            this.pnlIPPhase.Controls.Add(this.lblSlurryConcentration);
            this.pnlIPPhase.Controls.Add(this.lblPackingFactorRange);
            this.pnlIPPhase.Controls.Add(this.btnAcceptedCombinations);
            this.pnlIPPhase.Controls.Add(this.lblPackFactor);
            this.pnlIPPhase.Controls.Add(this.lblFlowConditioningTime);
            this.pnlIPPhase.Controls.Add(this.lblAdapterVelocity);
            this.pnlIPPhase.Controls.Add(this.cboHydraulicColumnPosition);
            this.pnlIPPhase.Controls.Add(this.txtAdapterVelocity);
            this.pnlIPPhase.Controls.Add(this.lblFlowConditioningTimeRange);
            this.pnlIPPhase.Controls.Add(this.lblAdapterVelocityUnit);
            this.pnlIPPhase.Controls.Add(this.lblColumnPositionForHydraulicChamber);
            this.pnlIPPhase.Controls.Add(this.lblAdapterVelocityRange);
            this.pnlIPPhase.Controls.Add(this.lblFlowConditioningTimeUnit);
            this.pnlIPPhase.Controls.Add(this.txtPackingFactor);
            this.pnlIPPhase.Controls.Add(this.btnConnectionDescription);
            this.pnlIPPhase.Controls.Add(this.txtFlowConditioningTime);
            this.pnlIPPhase.Controls.Add(this.btnSlurryRecipe);
            this.pnlIPPhase.Controls.Add(this.lblFlowConditioningFlowRate);
            this.pnlIPPhase.Controls.Add(this.cboInletForHydralicChamberLiquid);
            this.pnlIPPhase.Controls.Add(this.txtFlowConditioningFlowRate);
            this.pnlIPPhase.Controls.Add(this.lblInletAHydralicLiquid);
            this.pnlIPPhase.Controls.Add(this.lblFlowConditioningFlowRateUnit);
            this.pnlIPPhase.Controls.Add(this.lblInletForMobilePhase);
            this.pnlIPPhase.Controls.Add(this.lblFlowConditioningFlowRateRange);
            this.pnlIPPhase.Controls.Add(this.lblRangeOfPercentB);
            this.pnlIPPhase.Controls.Add(this.chkEnableFlowConditioning);
            this.pnlIPPhase.Controls.Add(this.lblPercentBUnit);
            this.pnlIPPhase.Controls.Add(this.txtPercentB);
            this.pnlIPPhase.Controls.Add(this.chkSameInletsAsMain);
            this.pnlIPPhase.Controls.Add(this.lblInletB);
            this.pnlIPPhase.Controls.Add(this.cboInletB);
            this.pnlIPPhase.Controls.Add(this.lblInletA);
            this.pnlIPPhase.Controls.Add(this.cboInletA);
            this.pnlIPPhase.Controls.Add(this.chkFillSystemWithSelectedHydralicChamberLiquid);
            this.pnlIPPhase.Controls.Add(this.lblInletForHydralicChamberLiquid);
            this.pnlIPPhase.Controls.Add(this.pnlGeneralPackingSetting);
            this.pnlIPPhase.Location = new System.Drawing.Point(8, 46);
            this.pnlIPPhase.Name = "pnlIPPhase";
            this.pnlIPPhase.Size = new System.Drawing.Size(763, 477);
            this.pnlIPPhase.TabIndex = 0;
            // 
            // pnlInformation
            // 
            this.pnlInformation.Controls.Add(this.lblSelectedMediumHeader);
            this.pnlInformation.Controls.Add(this.lblShowEstimatedTimeUntilBedContactWarningHeader);
            this.pnlInformation.Controls.Add(this.lblShowTargetBedHeight);
            this.pnlInformation.Controls.Add(this.lblShowTargetBedHeightHeader);
            this.pnlInformation.Controls.Add(this.lblSelectedMedium);
            this.pnlInformation.Controls.Add(this.lblShowEstimatedTimeUntilBedContactWarning);
            this.pnlInformation.Location = new System.Drawing.Point(0, 406);
            this.pnlInformation.Name = "pnlInformation";
            this.pnlInformation.Size = new System.Drawing.Size(398, 65);
            this.pnlInformation.TabIndex = 47;
            // 
            // lblSelectedMediumHeader
            // 
            this.lblSelectedMediumHeader.AutoSize = true;
            this.lblSelectedMediumHeader.Location = new System.Drawing.Point(-2, 0);
            this.lblSelectedMediumHeader.Name = "lblSelectedMediumHeader";
            this.lblSelectedMediumHeader.Size = new System.Drawing.Size(95, 17);
            this.lblSelectedMediumHeader.TabIndex = 0;
            this.lblSelectedMediumHeader.Text = "Selected Resin:";
            // 
            // lblShowEstimatedTimeUntilBedContactWarningHeader
            // 
            this.lblShowEstimatedTimeUntilBedContactWarningHeader.AutoSize = true;
            this.lblShowEstimatedTimeUntilBedContactWarningHeader.Location = new System.Drawing.Point(-2, 48);
            this.lblShowEstimatedTimeUntilBedContactWarningHeader.Name = "lblShowEstimatedTimeUntilBedContactWarningHeader";
            this.lblShowEstimatedTimeUntilBedContactWarningHeader.Size = new System.Drawing.Size(254, 17);
            this.lblShowEstimatedTimeUntilBedContactWarningHeader.TabIndex = 4;
            this.lblShowEstimatedTimeUntilBedContactWarningHeader.Text = "Estimated Time until Bed Contact Warning:";
            // 
            // lblShowTargetBedHeight
            // 
            this.lblShowTargetBedHeight.AutoSize = true;
            this.lblShowTargetBedHeight.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.RegularHighlight;
            this.lblShowTargetBedHeight.Location = new System.Drawing.Point(119, 23);
            this.lblShowTargetBedHeight.Name = "lblShowTargetBedHeight";
            this.lblShowTargetBedHeight.Size = new System.Drawing.Size(42, 17);
            this.lblShowTargetBedHeight.TabIndex = 3;
            this.lblShowTargetBedHeight.Text = "?? cm";
            // 
            // lblShowTargetBedHeightHeader
            // 
            this.lblShowTargetBedHeightHeader.AutoSize = true;
            this.lblShowTargetBedHeightHeader.Location = new System.Drawing.Point(-2, 23);
            this.lblShowTargetBedHeightHeader.Name = "lblShowTargetBedHeightHeader";
            this.lblShowTargetBedHeightHeader.Size = new System.Drawing.Size(116, 17);
            this.lblShowTargetBedHeightHeader.TabIndex = 2;
            this.lblShowTargetBedHeightHeader.Text = "Target Bed Height:";
            // 
            // lblSelectedMedium
            // 
            this.lblSelectedMedium.AutoSize = true;
            this.lblSelectedMedium.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.RegularHighlight;
            this.lblSelectedMedium.Location = new System.Drawing.Point(98, 0);
            this.lblSelectedMedium.Name = "lblSelectedMedium";
            this.lblSelectedMedium.Size = new System.Drawing.Size(20, 17);
            this.lblSelectedMedium.TabIndex = 1;
            this.lblSelectedMedium.Text = "??";
            // 
            // lblShowEstimatedTimeUntilBedContactWarning
            // 
            this.lblShowEstimatedTimeUntilBedContactWarning.AutoSize = true;
            this.lblShowEstimatedTimeUntilBedContactWarning.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.RegularHighlight;
            this.lblShowEstimatedTimeUntilBedContactWarning.Location = new System.Drawing.Point(257, 48);
            this.lblShowEstimatedTimeUntilBedContactWarning.Name = "lblShowEstimatedTimeUntilBedContactWarning";
            this.lblShowEstimatedTimeUntilBedContactWarning.Size = new System.Drawing.Size(74, 17);
            this.lblShowEstimatedTimeUntilBedContactWarning.TabIndex = 5;
            this.lblShowEstimatedTimeUntilBedContactWarning.Text = "?? minutes";
            // 
            // txtSlurryConcentration
            // 
            this.txtSlurryConcentration.AcceptsReturn = true;
            this.txtSlurryConcentration.AllowedCharacters = "0123456789-+.";
            this.txtSlurryConcentration.AllowNull = true;
            this.txtSlurryConcentration.CausesValidation = false;
            this.txtSlurryConcentration.Decimals = 0;
            this.txtSlurryConcentration.DefaultValue = 0F;
            this.txtSlurryConcentration.DisableAcceptButtonOnEdit = false;
            this.txtSlurryConcentration.FloatValue = 0F;
            this.txtSlurryConcentration.ForceRange = false;
            this.txtSlurryConcentration.InvertAllowedCharacters = false;
            this.txtSlurryConcentration.IsDirty = false;
            this.txtSlurryConcentration.Location = new System.Drawing.Point(108, 310);
            this.txtSlurryConcentration.MaxLength = 32767;
            this.txtSlurryConcentration.MaxValue = 3.402823E+38F;
            this.txtSlurryConcentration.MinLength = 1;
            this.txtSlurryConcentration.MinValue = -3.402823E+38F;
            this.txtSlurryConcentration.Name = "txtSlurryConcentration";
            this.txtSlurryConcentration.Padding = new System.Windows.Forms.Padding(1);
            this.txtSlurryConcentration.ParameterName = "Slurry Concentration";
            this.txtSlurryConcentration.ReadOnly = false;
            this.txtSlurryConcentration.Size = new System.Drawing.Size(60, 26);
            this.txtSlurryConcentration.SuppressTooltipDisplay = false;
            this.txtSlurryConcentration.TabIndex = 21;
            this.txtSlurryConcentration.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtSlurryConcentration.ValidationTooltipText = "Min: -3.402823E+38\nMax: 3.402823E+38";
            this.txtSlurryConcentration.Value = 0F;
            this.txtSlurryConcentration.Validated += new System.EventHandler(this.txtSlurryConcentration_Validated);
            // 
            // radPackToSpecificBedHeight
            // 
            this.radPackToSpecificBedHeight.AutoSize = true;
            this.radPackToSpecificBedHeight.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radPackToSpecificBedHeight.Location = new System.Drawing.Point(168, 75);
            this.radPackToSpecificBedHeight.Name = "radPackToSpecificBedHeight";
            this.radPackToSpecificBedHeight.Size = new System.Drawing.Size(201, 21);
            this.radPackToSpecificBedHeight.TabIndex = 3;
            this.radPackToSpecificBedHeight.Text = "Pack to the Target Bed Height";
            this.radPackToSpecificBedHeight.UseVisualStyleBackColor = true;
            // 
            // lblSlurryConcentrationUnit
            // 
            this.lblSlurryConcentrationUnit.AutoSize = true;
            this.lblSlurryConcentrationUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblSlurryConcentrationUnit.Location = new System.Drawing.Point(172, 317);
            this.lblSlurryConcentrationUnit.Name = "lblSlurryConcentrationUnit";
            this.lblSlurryConcentrationUnit.Size = new System.Drawing.Size(16, 13);
            this.lblSlurryConcentrationUnit.TabIndex = 22;
            this.lblSlurryConcentrationUnit.Text = "%";
            // 
            // lblSlurryConcentrationRange
            // 
            this.lblSlurryConcentrationRange.AutoSize = true;
            this.lblSlurryConcentrationRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblSlurryConcentrationRange.Location = new System.Drawing.Point(210, 317);
            this.lblSlurryConcentrationRange.Name = "lblSlurryConcentrationRange";
            this.lblSlurryConcentrationRange.Size = new System.Drawing.Size(41, 13);
            this.lblSlurryConcentrationRange.TabIndex = 23;
            this.lblSlurryConcentrationRange.Text = "[23-80]";
            // 
            // radPackWithPackFactor
            // 
            this.radPackWithPackFactor.AutoSize = true;
            this.radPackWithPackFactor.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radPackWithPackFactor.Location = new System.Drawing.Point(0, 75);
            this.radPackWithPackFactor.Name = "radPackWithPackFactor";
            this.radPackWithPackFactor.Size = new System.Drawing.Size(160, 21);
            this.radPackWithPackFactor.TabIndex = 2;
            this.radPackWithPackFactor.Text = "Pack by Packing Factor";
            this.radPackWithPackFactor.UseVisualStyleBackColor = true;
            this.radPackWithPackFactor.CheckedChanged += new System.EventHandler(this.radPackWithPackFactor_CheckedChanged);
            // 
            // lblSlurryConcentration
            // 
            this.lblSlurryConcentration.AutoSize = true;
            this.lblSlurryConcentration.Location = new System.Drawing.Point(-2, 285);
            this.lblSlurryConcentration.Name = "lblSlurryConcentration";
            this.lblSlurryConcentration.Size = new System.Drawing.Size(307, 17);
            this.lblSlurryConcentration.TabIndex = 20;
            this.lblSlurryConcentration.Text = "Slurry Concentration (as measured in 20 % ethanol)";
            // 
            // lblPackingFactorRange
            // 
            this.lblPackingFactorRange.AutoSize = true;
            this.lblPackingFactorRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblPackingFactorRange.Location = new System.Drawing.Point(172, 111);
            this.lblPackingFactorRange.Name = "lblPackingFactorRange";
            this.lblPackingFactorRange.Size = new System.Drawing.Size(27, 13);
            this.lblPackingFactorRange.TabIndex = 6;
            this.lblPackingFactorRange.Text = "[x-x]";
            // 
            // btnAcceptedCombinations
            // 
            this.btnAcceptedCombinations.DisplayFocusCues = false;
            this.btnAcceptedCombinations.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(117)))), ((int)(((byte)(95)))));
            this.btnAcceptedCombinations.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(207)))), ((int)(((byte)(197)))));
            this.btnAcceptedCombinations.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(231)))), ((int)(((byte)(226)))));
            this.btnAcceptedCombinations.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnAcceptedCombinations.Location = new System.Drawing.Point(0, 29);
            this.btnAcceptedCombinations.Name = "btnAcceptedCombinations";
            this.btnAcceptedCombinations.PrimaryButtonStyle = false;
            this.btnAcceptedCombinations.Size = new System.Drawing.Size(200, 30);
            this.btnAcceptedCombinations.TabIndex = 1;
            this.btnAcceptedCombinations.Text = "Standard Verified Resins";
            this.btnAcceptedCombinations.UseVisualStyleBackColor = true;
            this.btnAcceptedCombinations.Click += new System.EventHandler(this.btnAcceptedCombinations_Click);
            // 
            // lblPackFactor
            // 
            this.lblPackFactor.AutoSize = true;
            this.lblPackFactor.Location = new System.Drawing.Point(-2, 108);
            this.lblPackFactor.Name = "lblPackFactor";
            this.lblPackFactor.Size = new System.Drawing.Size(74, 17);
            this.lblPackFactor.TabIndex = 4;
            this.lblPackFactor.Text = "Pack Factor";
            // 
            // lblFlowConditioningTime
            // 
            this.lblFlowConditioningTime.AutoSize = true;
            this.lblFlowConditioningTime.Location = new System.Drawing.Point(-2, 247);
            this.lblFlowConditioningTime.Name = "lblFlowConditioningTime";
            this.lblFlowConditioningTime.Size = new System.Drawing.Size(36, 17);
            this.lblFlowConditioningTime.TabIndex = 16;
            this.lblFlowConditioningTime.Text = "Time";
            // 
            // lblAdapterVelocity
            // 
            this.lblAdapterVelocity.AutoSize = true;
            this.lblAdapterVelocity.Location = new System.Drawing.Point(-2, 142);
            this.lblAdapterVelocity.Name = "lblAdapterVelocity";
            this.lblAdapterVelocity.Size = new System.Drawing.Size(103, 17);
            this.lblAdapterVelocity.TabIndex = 7;
            this.lblAdapterVelocity.Text = "Adapter Velocity";
            // 
            // cboHydraulicColumnPosition
            // 
            this.cboHydraulicColumnPosition.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboHydraulicColumnPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboHydraulicColumnPosition.FormattingEnabled = true;
            this.cboHydraulicColumnPosition.Location = new System.Drawing.Point(396, 326);
            this.cboHydraulicColumnPosition.Name = "cboHydraulicColumnPosition";
            this.cboHydraulicColumnPosition.Size = new System.Drawing.Size(200, 26);
            this.cboHydraulicColumnPosition.TabIndex = 42;
            this.cboHydraulicColumnPosition.SelectedIndexChanged += new System.EventHandler(this.cboHydraulicColumnPosition_SelectedIndexChanged);
            // 
            // txtAdapterVelocity
            // 
            this.txtAdapterVelocity.AcceptsReturn = true;
            this.txtAdapterVelocity.AllowedCharacters = "0123456789-+.";
            this.txtAdapterVelocity.AllowNull = true;
            this.txtAdapterVelocity.CausesValidation = false;
            this.txtAdapterVelocity.Decimals = 2;
            this.txtAdapterVelocity.DefaultValue = 1F;
            this.txtAdapterVelocity.DisableAcceptButtonOnEdit = false;
            this.txtAdapterVelocity.FloatValue = 0F;
            this.txtAdapterVelocity.ForceRange = false;
            this.txtAdapterVelocity.InvertAllowedCharacters = false;
            this.txtAdapterVelocity.IsDirty = false;
            this.txtAdapterVelocity.Location = new System.Drawing.Point(108, 138);
            this.txtAdapterVelocity.MaxLength = 32767;
            this.txtAdapterVelocity.MaxValue = 150F;
            this.txtAdapterVelocity.MinLength = 1;
            this.txtAdapterVelocity.MinValue = 0F;
            this.txtAdapterVelocity.Name = "txtAdapterVelocity";
            this.txtAdapterVelocity.Padding = new System.Windows.Forms.Padding(1);
            this.txtAdapterVelocity.ParameterName = "Adapter velocity";
            this.txtAdapterVelocity.ReadOnly = false;
            this.txtAdapterVelocity.Size = new System.Drawing.Size(60, 26);
            this.txtAdapterVelocity.SuppressTooltipDisplay = false;
            this.txtAdapterVelocity.TabIndex = 8;
            this.txtAdapterVelocity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtAdapterVelocity.ValidationTooltipText = "[0,00 - 150,00]\nDecimals: 2";
            this.txtAdapterVelocity.Value = 0F;
            this.txtAdapterVelocity.Validated += new System.EventHandler(this.txtAdapterVelocity_Validated);
            // 
            // lblFlowConditioningTimeRange
            // 
            this.lblFlowConditioningTimeRange.AutoSize = true;
            this.lblFlowConditioningTimeRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblFlowConditioningTimeRange.Location = new System.Drawing.Point(210, 250);
            this.lblFlowConditioningTimeRange.Name = "lblFlowConditioningTimeRange";
            this.lblFlowConditioningTimeRange.Size = new System.Drawing.Size(27, 13);
            this.lblFlowConditioningTimeRange.TabIndex = 19;
            this.lblFlowConditioningTimeRange.Text = "[x-x]";
            this.lblFlowConditioningTimeRange.Visible = false;
            // 
            // lblAdapterVelocityUnit
            // 
            this.lblAdapterVelocityUnit.AutoSize = true;
            this.lblAdapterVelocityUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblAdapterVelocityUnit.Location = new System.Drawing.Point(172, 145);
            this.lblAdapterVelocityUnit.Name = "lblAdapterVelocityUnit";
            this.lblAdapterVelocityUnit.Size = new System.Drawing.Size(32, 13);
            this.lblAdapterVelocityUnit.TabIndex = 9;
            this.lblAdapterVelocityUnit.Text = "cm/h";
            // 
            // lblColumnPositionForHydraulicChamber
            // 
            this.lblColumnPositionForHydraulicChamber.AutoSize = true;
            this.lblColumnPositionForHydraulicChamber.Location = new System.Drawing.Point(394, 301);
            this.lblColumnPositionForHydraulicChamber.Name = "lblColumnPositionForHydraulicChamber";
            this.lblColumnPositionForHydraulicChamber.Size = new System.Drawing.Size(238, 17);
            this.lblColumnPositionForHydraulicChamber.TabIndex = 41;
            this.lblColumnPositionForHydraulicChamber.Text = "Column Position for Hydraulic Chamber";
            // 
            // lblAdapterVelocityRange
            // 
            this.lblAdapterVelocityRange.AutoSize = true;
            this.lblAdapterVelocityRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblAdapterVelocityRange.Location = new System.Drawing.Point(210, 145);
            this.lblAdapterVelocityRange.Name = "lblAdapterVelocityRange";
            this.lblAdapterVelocityRange.Size = new System.Drawing.Size(27, 13);
            this.lblAdapterVelocityRange.TabIndex = 10;
            this.lblAdapterVelocityRange.Text = "[x-x]";
            // 
            // lblFlowConditioningTimeUnit
            // 
            this.lblFlowConditioningTimeUnit.AutoSize = true;
            this.lblFlowConditioningTimeUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblFlowConditioningTimeUnit.Location = new System.Drawing.Point(172, 250);
            this.lblFlowConditioningTimeUnit.Name = "lblFlowConditioningTimeUnit";
            this.lblFlowConditioningTimeUnit.Size = new System.Drawing.Size(26, 13);
            this.lblFlowConditioningTimeUnit.TabIndex = 18;
            this.lblFlowConditioningTimeUnit.Text = "min";
            // 
            // txtPackingFactor
            // 
            this.txtPackingFactor.AcceptsReturn = true;
            this.txtPackingFactor.AllowedCharacters = "0123456789-+.";
            this.txtPackingFactor.AllowNull = true;
            this.txtPackingFactor.CausesValidation = false;
            this.txtPackingFactor.Decimals = 2;
            this.txtPackingFactor.DefaultValue = 1F;
            this.txtPackingFactor.DisableAcceptButtonOnEdit = false;
            this.txtPackingFactor.FloatValue = 0F;
            this.txtPackingFactor.ForceRange = false;
            this.txtPackingFactor.InvertAllowedCharacters = false;
            this.txtPackingFactor.IsDirty = false;
            this.txtPackingFactor.Location = new System.Drawing.Point(108, 104);
            this.txtPackingFactor.MaxLength = 32767;
            this.txtPackingFactor.MaxValue = 2F;
            this.txtPackingFactor.MinLength = 1;
            this.txtPackingFactor.MinValue = 0F;
            this.txtPackingFactor.Name = "txtPackingFactor";
            this.txtPackingFactor.Padding = new System.Windows.Forms.Padding(1);
            this.txtPackingFactor.ParameterName = "Packing Factor";
            this.txtPackingFactor.ReadOnly = false;
            this.txtPackingFactor.Size = new System.Drawing.Size(60, 26);
            this.txtPackingFactor.SuppressTooltipDisplay = false;
            this.txtPackingFactor.TabIndex = 5;
            this.txtPackingFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtPackingFactor.ValidationTooltipText = "[UNICORNPhaseAPI not initialized - UNICORNPhaseAPI not initialized]";
            this.txtPackingFactor.Value = 0F;
            this.txtPackingFactor.Validated += new System.EventHandler(this.txtPackingFactor_Validated);
            // 
            // btnConnectionDescription
            // 
            this.btnConnectionDescription.DisplayFocusCues = false;
            this.btnConnectionDescription.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(117)))), ((int)(((byte)(95)))));
            this.btnConnectionDescription.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(207)))), ((int)(((byte)(197)))));
            this.btnConnectionDescription.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(231)))), ((int)(((byte)(226)))));
            this.btnConnectionDescription.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnConnectionDescription.Location = new System.Drawing.Point(396, 360);
            this.btnConnectionDescription.Name = "btnConnectionDescription";
            this.btnConnectionDescription.PrimaryButtonStyle = false;
            this.btnConnectionDescription.Size = new System.Drawing.Size(200, 30);
            this.btnConnectionDescription.TabIndex = 43;
            this.btnConnectionDescription.Text = "Column Connection";
            this.btnConnectionDescription.UseVisualStyleBackColor = true;
            this.btnConnectionDescription.Click += new System.EventHandler(this.btnConnectionDescription_Click);
            // 
            // txtFlowConditioningTime
            // 
            this.txtFlowConditioningTime.AcceptsReturn = true;
            this.txtFlowConditioningTime.AllowedCharacters = "0123456789-+.";
            this.txtFlowConditioningTime.AllowNull = true;
            this.txtFlowConditioningTime.CausesValidation = false;
            this.txtFlowConditioningTime.Decimals = 2;
            this.txtFlowConditioningTime.DefaultValue = 5F;
            this.txtFlowConditioningTime.DisableAcceptButtonOnEdit = false;
            this.txtFlowConditioningTime.FloatValue = 0F;
            this.txtFlowConditioningTime.ForceRange = false;
            this.txtFlowConditioningTime.InvertAllowedCharacters = false;
            this.txtFlowConditioningTime.IsDirty = false;
            this.txtFlowConditioningTime.Location = new System.Drawing.Point(108, 243);
            this.txtFlowConditioningTime.MaxLength = 32767;
            this.txtFlowConditioningTime.MaxValue = 10000F;
            this.txtFlowConditioningTime.MinLength = 1;
            this.txtFlowConditioningTime.MinValue = 0F;
            this.txtFlowConditioningTime.Name = "txtFlowConditioningTime";
            this.txtFlowConditioningTime.Padding = new System.Windows.Forms.Padding(1);
            this.txtFlowConditioningTime.ParameterName = "Flow Conditioning Time";
            this.txtFlowConditioningTime.ReadOnly = false;
            this.txtFlowConditioningTime.Size = new System.Drawing.Size(60, 26);
            this.txtFlowConditioningTime.SuppressTooltipDisplay = false;
            this.txtFlowConditioningTime.TabIndex = 17;
            this.txtFlowConditioningTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtFlowConditioningTime.ValidationTooltipText = "[0,00 - 10000,00]\nDecimals: 2";
            this.txtFlowConditioningTime.Value = 0F;
            this.txtFlowConditioningTime.Validated += new System.EventHandler(this.txtFlowConditioningTime_Validated);
            // 
            // btnSlurryRecipe
            // 
            this.btnSlurryRecipe.DisplayFocusCues = false;
            this.btnSlurryRecipe.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(117)))), ((int)(((byte)(95)))));
            this.btnSlurryRecipe.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(207)))), ((int)(((byte)(197)))));
            this.btnSlurryRecipe.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(231)))), ((int)(((byte)(226)))));
            this.btnSlurryRecipe.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnSlurryRecipe.Location = new System.Drawing.Point(108, 344);
            this.btnSlurryRecipe.Name = "btnSlurryRecipe";
            this.btnSlurryRecipe.PrimaryButtonStyle = false;
            this.btnSlurryRecipe.Size = new System.Drawing.Size(120, 30);
            this.btnSlurryRecipe.TabIndex = 24;
            this.btnSlurryRecipe.Text = "Slurry Recipe";
            this.btnSlurryRecipe.UseVisualStyleBackColor = true;
            this.btnSlurryRecipe.Click += new System.EventHandler(this.btnSlurryRecipe_Click);
            // 
            // lblFlowConditioningFlowRate
            // 
            this.lblFlowConditioningFlowRate.AutoSize = true;
            this.lblFlowConditioningFlowRate.Location = new System.Drawing.Point(-2, 213);
            this.lblFlowConditioningFlowRate.Name = "lblFlowConditioningFlowRate";
            this.lblFlowConditioningFlowRate.Size = new System.Drawing.Size(64, 17);
            this.lblFlowConditioningFlowRate.TabIndex = 12;
            this.lblFlowConditioningFlowRate.Text = "Flow Rate";
            // 
            // cboInletForHydralicChamberLiquid
            // 
            this.cboInletForHydralicChamberLiquid.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboInletForHydralicChamberLiquid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboInletForHydralicChamberLiquid.FormattingEnabled = true;
            this.cboInletForHydralicChamberLiquid.Location = new System.Drawing.Point(452, 100);
            this.cboInletForHydralicChamberLiquid.Name = "cboInletForHydralicChamberLiquid";
            this.cboInletForHydralicChamberLiquid.Size = new System.Drawing.Size(102, 26);
            this.cboInletForHydralicChamberLiquid.TabIndex = 30;
            this.cboInletForHydralicChamberLiquid.SelectedIndexChanged += new System.EventHandler(this.cboInletForHydralicChamberLiquid_SelectedIndexChanged);
            // 
            // txtFlowConditioningFlowRate
            // 
            this.txtFlowConditioningFlowRate.AcceptsReturn = true;
            this.txtFlowConditioningFlowRate.AllowedCharacters = "0123456789-+.";
            this.txtFlowConditioningFlowRate.AllowNull = true;
            this.txtFlowConditioningFlowRate.CausesValidation = false;
            this.txtFlowConditioningFlowRate.Decimals = 2;
            this.txtFlowConditioningFlowRate.DefaultValue = 1F;
            this.txtFlowConditioningFlowRate.DisableAcceptButtonOnEdit = false;
            this.txtFlowConditioningFlowRate.FloatValue = 0F;
            this.txtFlowConditioningFlowRate.ForceRange = false;
            this.txtFlowConditioningFlowRate.InvertAllowedCharacters = false;
            this.txtFlowConditioningFlowRate.IsDirty = false;
            this.txtFlowConditioningFlowRate.Location = new System.Drawing.Point(108, 209);
            this.txtFlowConditioningFlowRate.MaxLength = 32767;
            this.txtFlowConditioningFlowRate.MaxValue = 150F;
            this.txtFlowConditioningFlowRate.MinLength = 1;
            this.txtFlowConditioningFlowRate.MinValue = 0F;
            this.txtFlowConditioningFlowRate.Name = "txtFlowConditioningFlowRate";
            this.txtFlowConditioningFlowRate.Padding = new System.Windows.Forms.Padding(1);
            this.txtFlowConditioningFlowRate.ParameterName = "Flow Conditioning Flow Rate";
            this.txtFlowConditioningFlowRate.ReadOnly = false;
            this.txtFlowConditioningFlowRate.Size = new System.Drawing.Size(60, 26);
            this.txtFlowConditioningFlowRate.SuppressTooltipDisplay = false;
            this.txtFlowConditioningFlowRate.TabIndex = 13;
            this.txtFlowConditioningFlowRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtFlowConditioningFlowRate.ValidationTooltipText = "[0,00 - 150,00]\nDecimals: 2";
            this.txtFlowConditioningFlowRate.Value = 0F;
            this.txtFlowConditioningFlowRate.Validated += new System.EventHandler(this.txtFlowConditioningFlowRate_Validated);
            // 
            // lblInletAHydralicLiquid
            // 
            this.lblInletAHydralicLiquid.AutoSize = true;
            this.lblInletAHydralicLiquid.Location = new System.Drawing.Point(394, 104);
            this.lblInletAHydralicLiquid.Name = "lblInletAHydralicLiquid";
            this.lblInletAHydralicLiquid.Size = new System.Drawing.Size(44, 17);
            this.lblInletAHydralicLiquid.TabIndex = 29;
            this.lblInletAHydralicLiquid.Text = "Inlet A";
            // 
            // lblFlowConditioningFlowRateUnit
            // 
            this.lblFlowConditioningFlowRateUnit.AutoSize = true;
            this.lblFlowConditioningFlowRateUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblFlowConditioningFlowRateUnit.Location = new System.Drawing.Point(172, 216);
            this.lblFlowConditioningFlowRateUnit.Name = "lblFlowConditioningFlowRateUnit";
            this.lblFlowConditioningFlowRateUnit.Size = new System.Drawing.Size(32, 13);
            this.lblFlowConditioningFlowRateUnit.TabIndex = 14;
            this.lblFlowConditioningFlowRateUnit.Text = "cm/h";
            // 
            // lblInletForMobilePhase
            // 
            this.lblInletForMobilePhase.AutoSize = true;
            this.lblInletForMobilePhase.Location = new System.Drawing.Point(394, 171);
            this.lblInletForMobilePhase.Name = "lblInletForMobilePhase";
            this.lblInletForMobilePhase.Size = new System.Drawing.Size(136, 17);
            this.lblInletForMobilePhase.TabIndex = 32;
            this.lblInletForMobilePhase.Text = "Inlet for Mobile Phase";
            // 
            // lblFlowConditioningFlowRateRange
            // 
            this.lblFlowConditioningFlowRateRange.AutoSize = true;
            this.lblFlowConditioningFlowRateRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblFlowConditioningFlowRateRange.Location = new System.Drawing.Point(210, 216);
            this.lblFlowConditioningFlowRateRange.Name = "lblFlowConditioningFlowRateRange";
            this.lblFlowConditioningFlowRateRange.Size = new System.Drawing.Size(27, 13);
            this.lblFlowConditioningFlowRateRange.TabIndex = 15;
            this.lblFlowConditioningFlowRateRange.Text = "[x-x]";
            // 
            // lblRangeOfPercentB
            // 
            this.lblRangeOfPercentB.AutoSize = true;
            this.lblRangeOfPercentB.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblRangeOfPercentB.Location = new System.Drawing.Point(666, 266);
            this.lblRangeOfPercentB.Name = "lblRangeOfPercentB";
            this.lblRangeOfPercentB.Size = new System.Drawing.Size(27, 13);
            this.lblRangeOfPercentB.TabIndex = 40;
            this.lblRangeOfPercentB.Text = "[x-x]";
            // 
            // chkEnableFlowConditioning
            // 
            this.chkEnableFlowConditioning.AutoSize = true;
            this.chkEnableFlowConditioning.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkEnableFlowConditioning.Location = new System.Drawing.Point(0, 180);
            this.chkEnableFlowConditioning.Name = "chkEnableFlowConditioning";
            this.chkEnableFlowConditioning.Size = new System.Drawing.Size(130, 21);
            this.chkEnableFlowConditioning.TabIndex = 11;
            this.chkEnableFlowConditioning.Text = "Flow Conditioning";
            this.chkEnableFlowConditioning.UseVisualStyleBackColor = true;
            this.chkEnableFlowConditioning.CheckedChanged += new System.EventHandler(this.chkEnableFlowConditioning_CheckedChanged);
            // 
            // lblPercentBUnit
            // 
            this.lblPercentBUnit.AutoSize = true;
            this.lblPercentBUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblPercentBUnit.Location = new System.Drawing.Point(628, 266);
            this.lblPercentBUnit.Name = "lblPercentBUnit";
            this.lblPercentBUnit.Size = new System.Drawing.Size(25, 13);
            this.lblPercentBUnit.TabIndex = 39;
            this.lblPercentBUnit.Text = "% B";
            // 
            // txtPercentB
            // 
            this.txtPercentB.AcceptsReturn = false;
            this.txtPercentB.AllowedCharacters = "0123456789-+.";
            this.txtPercentB.AllowNull = true;
            this.txtPercentB.CausesValidation = false;
            this.txtPercentB.Decimals = 2;
            this.txtPercentB.DefaultValue = 0F;
            this.txtPercentB.DisableAcceptButtonOnEdit = false;
            this.txtPercentB.FloatValue = 0F;
            this.txtPercentB.ForceRange = false;
            this.txtPercentB.InvertAllowedCharacters = false;
            this.txtPercentB.IsDirty = false;
            this.txtPercentB.Location = new System.Drawing.Point(564, 259);
            this.txtPercentB.MaxLength = 32767;
            this.txtPercentB.MaxValue = 100F;
            this.txtPercentB.MinLength = 1;
            this.txtPercentB.MinValue = 0F;
            this.txtPercentB.Name = "txtPercentB";
            this.txtPercentB.Padding = new System.Windows.Forms.Padding(1);
            this.txtPercentB.ParameterName = "%B";
            this.txtPercentB.ReadOnly = false;
            this.txtPercentB.Size = new System.Drawing.Size(60, 26);
            this.txtPercentB.SuppressTooltipDisplay = false;
            this.txtPercentB.TabIndex = 38;
            this.txtPercentB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtPercentB.ValidationTooltipText = "[0,00 - 100,00]\nDecimals: 2";
            this.txtPercentB.Value = 0F;
            this.txtPercentB.Validated += new System.EventHandler(this.txtPercentB_Validated);
            // 
            // chkSameInletsAsMain
            // 
            this.chkSameInletsAsMain.AutoSize = true;
            this.chkSameInletsAsMain.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkSameInletsAsMain.Location = new System.Drawing.Point(396, 196);
            this.chkSameInletsAsMain.Name = "chkSameInletsAsMain";
            this.chkSameInletsAsMain.Size = new System.Drawing.Size(256, 21);
            this.chkSameInletsAsMain.TabIndex = 33;
            this.chkSameInletsAsMain.Text = "Use the same &Inlets as Method Settings";
            this.chkSameInletsAsMain.UseVisualStyleBackColor = true;
            this.chkSameInletsAsMain.CheckedChanged += new System.EventHandler(this.chkSameInletsAsMain_CheckedChanged);
            // 
            // lblInletB
            // 
            this.lblInletB.AutoSize = true;
            this.lblInletB.Location = new System.Drawing.Point(394, 263);
            this.lblInletB.Name = "lblInletB";
            this.lblInletB.Size = new System.Drawing.Size(43, 17);
            this.lblInletB.TabIndex = 36;
            this.lblInletB.Text = "Inlet B";
            // 
            // cboInletB
            // 
            this.cboInletB.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboInletB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboInletB.FormattingEnabled = true;
            this.cboInletB.Location = new System.Drawing.Point(452, 259);
            this.cboInletB.Name = "cboInletB";
            this.cboInletB.Size = new System.Drawing.Size(102, 26);
            this.cboInletB.TabIndex = 37;
            this.cboInletB.SelectedIndexChanged += new System.EventHandler(this.cboInletB_SelectedIndexChanged);
            // 
            // lblInletA
            // 
            this.lblInletA.AutoSize = true;
            this.lblInletA.Location = new System.Drawing.Point(394, 229);
            this.lblInletA.Name = "lblInletA";
            this.lblInletA.Size = new System.Drawing.Size(44, 17);
            this.lblInletA.TabIndex = 34;
            this.lblInletA.Text = "Inlet A";
            // 
            // cboInletA
            // 
            this.cboInletA.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboInletA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboInletA.FormattingEnabled = true;
            this.cboInletA.Location = new System.Drawing.Point(452, 225);
            this.cboInletA.Name = "cboInletA";
            this.cboInletA.Size = new System.Drawing.Size(102, 26);
            this.cboInletA.TabIndex = 35;
            this.cboInletA.SelectedIndexChanged += new System.EventHandler(this.cboInletA_SelectedIndexChanged);
            // 
            // chkFillSystemWithSelectedHydralicChamberLiquid
            // 
            this.chkFillSystemWithSelectedHydralicChamberLiquid.AutoSize = true;
            this.chkFillSystemWithSelectedHydralicChamberLiquid.CheckAlign = System.Drawing.ContentAlignment.TopLeft;
            this.chkFillSystemWithSelectedHydralicChamberLiquid.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkFillSystemWithSelectedHydralicChamberLiquid.Location = new System.Drawing.Point(396, 134);
            this.chkFillSystemWithSelectedHydralicChamberLiquid.Name = "chkFillSystemWithSelectedHydralicChamberLiquid";
            this.chkFillSystemWithSelectedHydralicChamberLiquid.Size = new System.Drawing.Size(364, 21);
            this.chkFillSystemWithSelectedHydralicChamberLiquid.TabIndex = 31;
            this.chkFillSystemWithSelectedHydralicChamberLiquid.Text = "Fill the System with the Selected Hydraulic Chamber Liquid";
            this.chkFillSystemWithSelectedHydralicChamberLiquid.TextAlign = System.Drawing.ContentAlignment.TopLeft;
            this.chkFillSystemWithSelectedHydralicChamberLiquid.UseVisualStyleBackColor = true;
            this.chkFillSystemWithSelectedHydralicChamberLiquid.CheckedChanged += new System.EventHandler(this.chkFillSystemWithSelectedHydralicChamberLiquid_CheckedChanged);
            // 
            // lblInletForHydralicChamberLiquid
            // 
            this.lblInletForHydralicChamberLiquid.AutoSize = true;
            this.lblInletForHydralicChamberLiquid.Location = new System.Drawing.Point(394, 75);
            this.lblInletForHydralicChamberLiquid.Name = "lblInletForHydralicChamberLiquid";
            this.lblInletForHydralicChamberLiquid.Size = new System.Drawing.Size(207, 17);
            this.lblInletForHydralicChamberLiquid.TabIndex = 28;
            this.lblInletForHydralicChamberLiquid.Text = "Inlet for Hydraulic Chamber Liquid";
            // 
            // ttCustomSettings
            // 
            this.ttCustomSettings.AutoPopDelay = 32000;
            this.ttCustomSettings.InitialDelay = 500;
            this.ttCustomSettings.ReshowDelay = 100;
            this.ttCustomSettings.ShowAlways = true;
            this.ttCustomSettings.ToolTipTitle = "Note";
            // 
            // lblIPPhaseNotAllowed
            // 
            this.lblIPPhaseNotAllowed.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.RegularHighlight;
            this.lblIPPhaseNotAllowed.Location = new System.Drawing.Point(116, 27);
            this.lblIPPhaseNotAllowed.Name = "lblIPPhaseNotAllowed";
            this.lblIPPhaseNotAllowed.Padding = new System.Windows.Forms.Padding(1);
            this.lblIPPhaseNotAllowed.Size = new System.Drawing.Size(547, 19);
            this.lblIPPhaseNotAllowed.TabIndex = 1;
            this.lblIPPhaseNotAllowed.Text = "Please select an AxiChrom column to enable Intelligent Packing";
            this.lblIPPhaseNotAllowed.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            // 
            // IntelligentPackingPropertyControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.lblIPPhaseNotAllowed);
            this.Controls.Add(this.pnlIPPhase);
            this.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            this.HelpButtonLocation = new System.Drawing.Point(170, 3);
            this.Name = "IntelligentPackingPropertyControl";
            this.Padding = new System.Windows.Forms.Padding(1);
            this.Size = new System.Drawing.Size(779, 531);
            this.Title = "Intelligent Packing";
            this.Controls.SetChildIndex(this.pnlIPPhase, 0);
            this.Controls.SetChildIndex(this.lblIPPhaseNotAllowed, 0);
            this.pnlGeneralPackingSetting.ResumeLayout(false);
            this.pnlGeneralPackingSetting.PerformLayout();
            this.pnlIPPhase.ResumeLayout(false);
            this.pnlIPPhase.PerformLayout();
            this.pnlInformation.ResumeLayout(false);
            this.pnlInformation.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private Panel pnlGeneralPackingSetting;
        private MimeraRadioButton radGEApprovedPacking;
        private MimeraRadioButton radCustomPackingSettings;
        private Panel pnlIPPhase;
        private MimeraLabel lblIPPhaseNotAllowed;
        private MimeraButton btnSlurryRecipe;
        private MimeraLabel lblColumnPositionForHydraulicChamber;
        private MimeraButton btnConnectionDescription;
        private MimeraReadOnlyComboBox cboHydraulicColumnPosition;
        private MimeraButton btnAcceptedCombinations;
        private MimeraRadioButton radPackToSpecificBedHeight;
        private MimeraLabel lblSelectedMedium;
        private MimeraRadioButton radPackWithPackFactor;
        private MimeraLabel lblPackingFactorRange;
        private MimeraLabel lblPackFactor;
        private MimeraLabel lblFlowConditioningTime;
        private MimeraLabel lblAdapterVelocity;
        private MimeraLabel lblFlowConditioningTimeRange;
        private MimeraLabel lblAdapterVelocityUnit;
        private MimeraLabel lblAdapterVelocityRange;
        private MimeraLabel lblFlowConditioningTimeUnit;
        private MimeraLabel lblFlowConditioningFlowRate;
        private MimeraLabel lblFlowConditioningFlowRateUnit;
        private MimeraLabel lblFlowConditioningFlowRateRange;
        private MimeraCheckBox chkEnableFlowConditioning;
        private MimeraLabel lblShowEstimatedTimeUntilBedContactWarning;
        private MimeraLabel lblShowTargetBedHeight;
        private ToolTip ttCustomSettings;
        private MimeraFloatInputBox txtSlurryConcentration;
        private MimeraLabel lblSlurryConcentrationUnit;
        private MimeraLabel lblSlurryConcentrationRange;
        private MimeraLabel lblSlurryConcentration;
        private MimeraLabel lblShowEstimatedTimeUntilBedContactWarningHeader;
        private MimeraLabel lblShowTargetBedHeightHeader;
        private MimeraLabel lblSelectedMediumHeader;
        private Panel pnlInformation;

        private MimeraFloatInputBox txtPackingFactor;
        private MimeraFloatInputBox txtAdapterVelocity;
        private MimeraLabel lblRangeOfPercentB;
        private MimeraLabel lblPercentBUnit;
        private MimeraFloatInputBox txtPercentB;
        private MimeraCheckBox chkSameInletsAsMain;
        private MimeraLabel lblInletB;
        private MimeraReadOnlyComboBox cboInletB;
        private MimeraLabel lblInletA;
        private MimeraReadOnlyComboBox cboInletA;
        private MimeraLabel lblInletForMobilePhase;
        private MimeraLabel lblInletAHydralicLiquid;
        private MimeraReadOnlyComboBox cboInletForHydralicChamberLiquid;
        private MimeraFloatInputBox txtFlowConditioningFlowRate;
        private MimeraFloatInputBox txtFlowConditioningTime;
        private MimeraCheckBox chkFillSystemWithSelectedHydralicChamberLiquid;
        private MimeraLabel lblInletForHydralicChamberLiquid;
    }
}
