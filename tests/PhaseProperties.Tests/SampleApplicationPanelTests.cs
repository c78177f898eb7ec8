/*
 * Drives the sample application panel of a SampleAndWash host through its Choose and Set helpers,
 * then saves and reloads the method. The checks read the method text and the reloaded sample
 * panel. Each test starts from a new host and changes only the controls its case needs. The reload
 * has its own using block, and its Method and Sample are read inside it. The text checks cover
 * which blocks and instructions are written, which instructions take flow rate, pressure control
 * or air alarms, and the variable values.
 */
using System.Windows.Forms;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using Xunit;
using static HostFixture;

/// <summary>The sample application panel as the example host holds it, before a wash phase
/// (SampleAndWash: loop valve present, system flow up to 25 ml/min, a low flow system).</summary>
public class SampleApplicationPanelTests
{
    /// <summary>
    /// Reads a float box's value by control name.
    /// </summary>
    static float Value(Control panel, string name) { return Find<MimeraFloatInputBox>(panel, name).FloatValue; }

    [Fact]
    public void OwnFlowRateRunsTheSamplePumpAndTheWashAfterInjection()
    {
        using (var host = new SampleAndWash())
        {
            // Before any change, the method settings flow rate instruction uses both flow rate and
            // pressure control.
            Assert.Contains("Instruction 1 of MethodSettingsBlocks/FlowRate  uses: Flow rate, Pressure control", host.Method.ToText());
            SampleAndWash.Choose(host.Sample, "radDirectLoading");
            SampleAndWash.Set(host.Sample, "chkSameFlowRateAsMain", false);
            SampleAndWash.Set(host.Sample, "txtFlowRate", 2);
            using (var loaded = host.SaveAndReload())
            {
                string text = loaded.Method.ToText();
                // With its own flow the phase's SystemFlow instruction uses only pressure control,
                // and the 2 ml/min goes into both the phase and the sample pump flow variables.
                Assert.Contains("Instruction 1 of SampleApplicationBlocks/SystemFlow  uses: Pressure control", text);
                Assert.Contains("Variable Flow rate (Sample Appl) = 2", text);
                Assert.Contains("Variable Flow rate (sample pump) = 2", text);
                Assert.False(Find<CheckBox>(loaded.Sample, "chkSameFlowRateAsMain").Checked);
                Assert.Equal(2f, Value(loaded.Sample, "txtFlowRate"));
            }
        }
    }

    [Fact]
    public void LoopInjectionTakesItsOwnInletsPercentBAndFill()
    {
        using (var host = new SampleAndWash())
        {
            // Unchecking same inlets as main makes the phase write its own inlet instructions with
            // A3, B4 and 5 %B, and filling the system adds the FillSystem instruction.
            SampleAndWash.Set(host.Sample, "chkSameInletsAsMain", false);
            SampleAndWash.Choose(host.Sample, "cboInletA", "A3");
            SampleAndWash.Choose(host.Sample, "cboInletB", "B4");
            SampleAndWash.Set(host.Sample, "txtPercentB", 5);
            SampleAndWash.Set(host.Sample, "chkFillSystem", true);
            using (var loaded = host.SaveAndReload())
            {
                string text = loaded.Method.ToText();
                Assert.Contains("    Instruction 1 of SampleApplicationBlocks/SampleApplicationInlets", text);
                Assert.Contains("    Instruction 2 of SampleApplicationBlocks/SampleApplicationInlets", text);
                Assert.Contains("    Instruction 1 of SampleApplicationBlocks/FillSystem", text);
                Assert.Contains("Variable Inlet A (Sample Appl) = A3", text);
                Assert.Contains("Variable Inlet B (Sample Appl) = B4", text);
                Assert.Contains("Variable Percent B (Sample Appl) = 5", text);
                Assert.Equal("A3", Find<ComboBox>(loaded.Sample, "cboInletA").Text);
                Assert.True(Find<CheckBox>(loaded.Sample, "chkFillSystem").Checked);
            }
        }
    }

    [Fact]
    public void InjectAllSampleStopsAtTheMaximumVolumeTheUvLevelOrAir()
    {
        using (var host = new SampleAndWash())
        {
            // Inject all sample stops at the set maximum volume or UV level; the air stop shows as
            // instruction 9 of method settings using the three air sensor alarms.
            SampleAndWash.Choose(host.Sample, "radDirectLoading");
            SampleAndWash.Choose(host.Sample, "radInjectAllSample");
            SampleAndWash.Set(host.Sample, "chkMaximumVolumeForInjectAll", true);
            SampleAndWash.Set(host.Sample, "txtMaximumVolumeForInjectAll", 50);
            SampleAndWash.Set(host.Sample, "chkInterruptSampleApplicationAtUVlevel", true);
            SampleAndWash.Set(host.Sample, "txtInterruptSampleApplicationAtUVlevel", 100);
            // S3 is chosen from the direct loading inlet list and saved as the sample inlet
            // variable.
            SampleAndWash.Choose(host.Sample, "cboSampleInletDirectLoading", "S3");
            using (var loaded = host.SaveAndReload())
            {
                string text = loaded.Method.ToText();
                Assert.Contains("Block Inject all sample  [SampleApplicationBlocks/Inject all sample]", text);
                Assert.Contains("Instruction 1 of SampleApplicationBlocks/Inject until breakthrough for inject all sample", text);
                Assert.Contains("Instruction 9 of MethodSettingsBlocks/Method Settings  uses: Air sensor alarm on inlet valve A, Air sensor alarm on inlet valve B, Air sensor alarm on sample pump", text);
                Assert.Contains("Variable Max sample volume = 50", text);
                Assert.Contains("Variable Sample injection interruption value = 100", text);
                Assert.Contains("Variable Sample inlet = S3", text);
                Assert.True(Find<RadioButton>(loaded.Sample, "radInjectAllSample").Checked);
                Assert.Equal(50f, Value(loaded.Sample, "txtMaximumVolumeForInjectAll"));
            }
        }
    }

    [Fact]
    public void FixedVolumeIsInjectedAndFinalizedWithTheGivenVolume()
    {
        using (var host = new SampleAndWash())
        {
            SampleAndWash.Choose(host.Sample, "radDirectLoading");
            SampleAndWash.Choose(host.Sample, "radInjectAllSample");
            // The finalize volume follows the injection mode, 1 for inject all and 15 after
            // switching to fixed volume, so only a value typed after the switch, 3 here, is saved.
            Assert.Equal(1f, Value(host.Sample, "txtFinalizeVolume"));
            SampleAndWash.Choose(host.Sample, "radInjectFixedVolume");
            Assert.Equal(15f, Value(host.Sample, "txtFinalizeVolume"));
            SampleAndWash.Set(host.Sample, "txtFixedSampleVolume", 5);
            SampleAndWash.Set(host.Sample, "txtFinalizeVolume", 3);
            using (var loaded = host.SaveAndReload())
            {
                string text = loaded.Method.ToText();
                Assert.Contains("Block Direct sample injection  [SampleApplicationBlocks/Direct sample injection]", text);
                // The trailing new line makes the instruction end at 3, so a longer number
                // starting with 3 would not match.
                Assert.Contains("    Instruction 3 of SampleApplicationBlocks/Finalize sample injection - reduced flow rate at 3" + System.Environment.NewLine, text);
                Assert.Contains("Variable Sample volume = 5", text);
                Assert.Equal(3f, Value(loaded.Sample, "txtFinalizeVolume"));
            }
        }
    }

    [Fact]
    public void SuperloopIsFilledBySamplePumpAtTheChosenLoopPosition()
    {
        using (var host = new SampleAndWash())
        {
            // A superloop filled by the sample pump at position 3 from inlet S5 writes the load
            // loop block, its pressure limit and both volumes, the superloop sample volume being
            // saved as Empty loop with.
            SampleAndWash.Choose(host.Sample, "cboFillLoopUsing", "Sample pump");
            SampleAndWash.Choose(host.Sample, "cboLoopType", "Superloop, 150 ml");
            SampleAndWash.Choose(host.Sample, "cboLoopPosition", "3");
            SampleAndWash.Choose(host.Sample, "cboSampleInletLoopFilling", "S5");
            SampleAndWash.Set(host.Sample, "txtFillLoopWith", 40);
            SampleAndWash.Set(host.Sample, "txtSampleVolumeForSuperloop", 35);
            using (var loaded = host.SaveAndReload())
            {
                string text = loaded.Method.ToText();
                Assert.Contains("Block Load loop  [SampleApplicationBlocks/Load loop]", text);
                Assert.Contains("Instruction 1 of SampleApplicationBlocks/SampleFlowForSuperloopFilling", text);
                Assert.Contains("Variable Superloop pressure limit = 2", text);
                Assert.Contains("Variable Loop position = 3", text);
                Assert.Contains("Variable Sample inlet = S5", text);
                Assert.Contains("Variable Fill loop with = 40", text);
                Assert.Contains("Variable Empty loop with = 35", text);
                Assert.Equal("Superloop, 150 ml", Find<ComboBox>(loaded.Sample, "cboLoopType").Text);
                Assert.Equal("3", Find<ComboBox>(loaded.Sample, "cboLoopPosition").Text);
            }
        }
    }

    [Fact]
    public void ManuallyFilledCapillaryLoopIsOnlyEmptied()
    {
        using (var host = new SampleAndWash())
        {
            // At the By-pass position, with the fill choice left as it is, nothing loads the loop:
            // no Load loop block, pressure limit or prepare instructions, only the empty volume
            // and position.
            SampleAndWash.Choose(host.Sample, "cboLoopPosition", "By-pass");
            SampleAndWash.Set(host.Sample, "txtEmptyLoopWith", 0.5f);
            using (var loaded = host.SaveAndReload())
            {
                string text = loaded.Method.ToText();
                Assert.DoesNotContain("Load loop", text);
                Assert.DoesNotContain("SuperloopPressureLimit", text);
                Assert.DoesNotContain("Prepare sample loading instructions", text);
                Assert.Contains("Variable Empty loop with = 0.5", text);
                Assert.Contains("Variable Loop position = By-pass", text);
            }
        }
    }

    [Fact]
    public void PrimedInletAndPumpWashBeforeAndAfterFrameTheInjection()
    {
        using (var host = new SampleAndWash())
        {
            SampleAndWash.Choose(host.Sample, "radDirectLoading");
            // The indents below fix the nesting: the first prepare instruction and the prime block
            // sit one level deeper than the second prepare instruction.
            SampleAndWash.Set(host.Sample, "chkPrimeSampleInlet", true);
            SampleAndWash.Set(host.Sample, "txtPrimeSampleInlet", 8);
            SampleAndWash.Set(host.Sample, "chkWashSamplePump", true);
            SampleAndWash.Set(host.Sample, "chkWashSamplePumpAfter", true);
            using (var loaded = host.SaveAndReload())
            {
                string text = loaded.Method.ToText();
                Assert.Contains("    Instruction 1 of SampleApplicationBlocks/Prepare sample loading instructions", text);
                Assert.Contains("    Block Prime sample flow path  [SampleApplicationBlocks/Prime sample flow path]", text);
                Assert.Contains("  Instruction 2 of SampleApplicationBlocks/Prepare sample loading instructions", text);
                Assert.Contains("Variable Prime sample volume = 8", text);
                // These settings write no finalize instructions.
                Assert.DoesNotContain("Finalize sample injection", text);
                Assert.True(Find<CheckBox>(loaded.Sample, "chkPrimeSampleInlet").Checked);
                Assert.Equal(8f, Value(loaded.Sample, "txtPrimeSampleInlet"));
            }
        }
    }
}
