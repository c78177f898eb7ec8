/*
 * Drives the column performance test panel's radio buttons, combo boxes, float boxes and check
 * boxes, then checks the saved method text and a panel bound to the reloaded phase.
 * EditSaveAndReload starts every round trip from a new method and validates the form's children
 * before saving. Box, from the static import of HostFixture, gives a float box by name with
 * FloatValue and Text. The unit, pressure and conversion tests keep one panel bound while raising
 * method events. The conversion test reuses the system panel tests' slower system and
 * SaveAndLoadOn.
 */
using System;
using System.Windows.Forms;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.StandIn;
using CydaTra.UNICORN.HIC.PhaseProperties.ColumnPerformanceTestProperty;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using Xunit;
using static HostFixture;

/// <summary>The column performance test panel driven as the example host drives it, on the stand-in
/// system of StandInSystem.xml (a loop valve, sample inlets S1-S7, base unit CV, column 0.962 ml of
/// 0.7 cm diameter, method flow 1 ml/min, system flow 0.001-25 ml/min).</summary>
public class ColumnPerformanceTestPanelTests
{
    static Form Show(StandInMethod method, MethodPhase phase, out ColumnPerformanceTestPropertyControl panel)
    {
        panel = HostFixture.Bind<ColumnPerformanceTestPropertyControl>(method, phase);
        var form = new Form { Width = 760, Height = 700 };
        form.Controls.Add(panel);
        form.Show();
        return form;
    }

    /// <summary>Edits a new phase (boxes validated on leaving), saves and loads the method, and binds
    /// a new panel to the loaded phase; check gets the method text and the new panel.</summary>
    static void EditSaveAndReload(Action<ColumnPerformanceTestPropertyControl> edit, Action<string, ColumnPerformanceTestPropertyControl> check)
    {
        var method = HostFixture.NewMethod();
        ColumnPerformanceTestPropertyControl panel;
        using (var form = Show(method, method.AddPhase("Column Performance Test"), out panel))
        {
            edit(panel);
            form.ValidateChildren();
            var loaded = HostFixture.SaveAndLoad(method);
            Assert.Empty(method.Errors);
            method = loaded;
        }
        using (Show(method, method.Phases[0], out panel)) check(method.ToText(), panel);
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void SamplePumpLoopFillingWithUpFlowAndNoteIsSavedAndShownAgain()
    {
        EditSaveAndReload(panel =>
        {
            // Sample pump loop filling needs a sample inlet, a loop position and fill, empty and
            // elution volumes, each set here and read back below.
            Find<RadioButton>(panel, "radSamplePumpLoopFilling").Checked = true;
            Find<ComboBox>(panel, "cboSampleInlet").SelectedItem = "S3";
            Find<ComboBox>(panel, "cboLoopPosition").SelectedItem = "2";
            Box(panel, "txtFillLoopWith").FloatValue = 0.5f;
            Box(panel, "txtEmptyLoopVolume").FloatValue = 0.3f;
            Box(panel, "txtElutionVolume").FloatValue = 2;
            // Reversed flow is saved as the Up flow direction.
            Find<CheckBox>(panel, "chkReversedFlow").Checked = true;
            Find<TextBox>(panel, "txtTestNote").Text = "After repacking";
        }, (text, panel) =>
        {
            // Removing carriage returns lets the expected lines, joined with \n, match whichever
            // line ending ToText writes. The order is column position, loop wash, loop valve, then
            // load loop.
            Assert.Contains("Instruction 1 of HETPTestBlocks/Column position  uses: Column position\n"
                + "  Instruction 1 of LoopWashBlocks/LoopWashColumnPerformanceTest\n"
                + "  Instruction 1 of HETPTestBlocks/Loop Valve\n"
                + "  Block Load loop (Column Performance Test)", text.Replace("\r", ""));
            Assert.Contains("Block Apply sample", text);
            Assert.Contains("Instruction 7 of MethodSettingsBlocks/Method Settings  uses: Column position", text);
            Assert.Contains("Variable Flow direction (Column Performance Test) = Up flow", text);
            Assert.Contains("Variable New chromatogram name (Column Performance Test) = After repacking", text);
            Assert.Contains("Variable Loop position (Column Performance Test) = 2", text);
            Assert.Contains("Variable Sample inlet (Column Performance Test) = S3", text);
            Assert.Contains("Variable Fill loop with (Column Performance Test) = 0.5", text);
            Assert.Contains("Variable Elution volume (Column Performance Test) = 2", text);
            Assert.True(Find<RadioButton>(panel, "radSamplePumpLoopFilling").Checked);
            Assert.Equal("S3", Find<ComboBox>(panel, "cboSampleInlet").Text);
            Assert.Equal("2", Find<ComboBox>(panel, "cboLoopPosition").Text);
            // The empty loop volume is checked on the reloaded panel only, not in the text.
            Assert.Equal(0.3f, Box(panel, "txtEmptyLoopVolume").FloatValue);
            Assert.Equal(2f, Box(panel, "txtElutionVolume").FloatValue);
            Assert.True(Find<CheckBox>(panel, "chkReversedFlow").Checked);
            Assert.Equal("After repacking", Find<TextBox>(panel, "txtTestNote").Text);
        });
    }

    [Theory]
    [InlineData("radManualLoop", "Block Apply sample", "Load loop")]
    [InlineData("radDirectInjection", "Block Direct injection", "Apply sample")]
    public void TheLoadingTechniquePicksTheBlocks(string technique, string block, string notUsed)
    {
        EditSaveAndReload(panel =>
        {
            Find<RadioButton>(panel, technique).Checked = true;
            Box(panel, "txtSampleVolume").FloatValue = 0.05f;
        }, (text, panel) =>
        {
            Assert.Contains(block, text);
            Assert.DoesNotContain(notUsed, text);
            Assert.True(Find<RadioButton>(panel, technique).Checked);
        });
    }

    [Fact]
    public void OwnFlowIsSavedAndShownAgain()
    {
        EditSaveAndReload(panel =>
        {
            // Unchecking the same flow rate gives the phase its own flow, which adds the
            // SystemFlow instruction and its flow variable.
            Find<CheckBox>(panel, "chkSameFlowRateAsMain").Checked = false;
            Box(panel, "txtFlowRate").FloatValue = 2;
        }, (text, panel) =>
        {
            Assert.Contains("Instruction 1 of HETPTestBlocks/SystemFlow  uses: Pressure control", text);
            Assert.Contains("Variable Flow rate (Column Performance Test) = 2", text);
            Assert.False(Find<CheckBox>(panel, "chkSameFlowRateAsMain").Checked);
            Assert.Equal(2f, Box(panel, "txtFlowRate").FloatValue);
        });
    }

    [Fact]
    public void OwnFlowAndVolumesFollowTheUnitsOfTheMethod()
    {
        var method = HostFixture.NewMethod();
        ColumnPerformanceTestPropertyControl panel;
        using (var form = Show(method, method.AddPhase("Column Performance Test"), out panel))
        {
            Find<CheckBox>(panel, "chkSameFlowRateAsMain").Checked = false;
            Box(panel, "txtFlowRate").FloatValue = 2;
            Box(panel, "txtElutionVolume").FloatValue = 2;
            // Validation runs before the units change, so the flow 2 and the elution volume 2 are
            // stored in the old units first.
            form.ValidateChildren();
            method.FindVariable("Flow rate").LinearFlow = true;
            method.BaseRetentionForMainBlock = RetentionTypeName.Volume;
            method.RaiseMethodChanged();
            panel.UpdateGUIWithNewMethodInformation();
            // 2 ml/min through 0.385 cm2 is 311.8 cm/h; 2 CV of 0.962 ml are 1.924 ml, shown and kept as 1.92.
            Assert.Equal("cm/h", Find<Label>(panel, "lblFlowRateUnit").Text);
            // The flow is 2 x 60 / 0.38485 = 311.81 cm/h, compared to two decimals.
            Assert.Equal(311.814f, Box(panel, "txtFlowRate").FloatValue, 2);
            Assert.Equal("ml", Find<Label>(panel, "lblElutionVolumeUnit").Text);
            Assert.Equal("1.92", Box(panel, "txtElutionVolume").Text);
            method = HostFixture.SaveAndLoad(method);
        }
        MethodVariable flow = method.FindVariable("Flow rate (Column Performance Test)");
        // The saved flow stays 2 ml/min, with only its LinearFlow flag set.
        Assert.Equal(2f, (float)flow.Value, 3);
        Assert.True(flow.LinearFlow);
        Assert.Equal(1.92f, (float)method.FindVariable("Elution volume (Column Performance Test)").Value);
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void PressureControlOfTheMethodSettingsReachesTheSamplePump()
    {
        var method = HostFixture.NewMethod();
        ColumnPerformanceTestPropertyControl panel;
        using (Show(method, method.AddPhase("Column Performance Test"), out panel))
        {
            Find<RadioButton>(panel, "radDirectInjection").Checked = true;
            // The loaded copy is discarded, and the change is raised on the method the panel is
            // still bound to.
            HostFixture.SaveAndLoad(method);
            method.SetVariable("Pressure control", "Pre column pressure");
            method.RaiseMethodChanged();
        }
        // Unlike the system panel, this phase's sample pump variable takes the settings value Pre
        // column pressure unchanged.
        Assert.Equal("Pre column pressure", method.FindVariable("Pressure control (sample pump) (Col Perf Test)").Text);
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void AfterConversionTheOwnFlowIsKeptInRangeAndTheChangeReported()
    {
        var method = HostFixture.NewMethod();
        ColumnPerformanceTestPropertyControl panel;
        using (var form = Show(method, method.AddPhase("Column Performance Test"), out panel))
        {
            Find<CheckBox>(panel, "chkSameFlowRateAsMain").Checked = false;
            // 20 ml/min fits the first system but exceeds the slower system's maximum of 10.
            Box(panel, "txtFlowRate").FloatValue = 20;
            form.ValidateChildren();
            method = CIPSystemPanelTests.SaveAndLoadOn(method, CIPSystemPanelTests.SlowerSystem());
        }
        using (Show(method, method.Phases[0], out panel))
        {
            // The conversion is raised with a panel bound, which caps the own flow at 10 and
            // records one change line under the phase name.
            method.RaiseMethodConverted();
            Assert.Equal(10f, Box(panel, "txtFlowRate").FloatValue);
        }
        Assert.Equal(new[] { "Column Performance Test", "\tFlow rate changed from 20 ml/min to 10 ml/min" }, method.ConvertChanges);
        Assert.Equal(10f, (float)method.FindVariable("Flow rate (Column Performance Test)").Value);
        Assert.Empty(method.Errors);
    }
}
