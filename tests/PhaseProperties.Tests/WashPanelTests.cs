/*
 * Drives the wash panel of a SampleAndWash host through HostFixture's control lookup, then saves
 * and reloads it to check the round trip. Each test follows the same order: set controls on
 * host.Wash, call SaveAndReload, then assert on the reloaded host's method text and its rebuilt
 * controls. Both hosts sit in using blocks, so each is disposed once its assertions finish.
 */
using System.Windows.Forms;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using Xunit;
using static HostFixture;

/// <summary>The wash panel as the example host holds it, after a sample application phase
/// (SampleAndWash: inlets A1-A7 and B1-B7, base unit CV).</summary>
public class WashPanelTests
{
    /// <summary>
    /// Finds the named MimeraFloatInputBox under the panel and returns its FloatValue, so numeric
    /// fields can be compared after reload.
    /// </summary>
    static float Value(Control panel, string name) { return Find<MimeraFloatInputBox>(panel, name).FloatValue; }

    [Fact]
    public void OwnInletsFlowRatePercentBAndFillAreSavedAndShownAgain()
    {
        using (var host = new SampleAndWash())
        {
            // All changes go to the original host; the assertions below read only the reloaded
            // copy, so they prove the values were saved and restored.
            SampleAndWash.Set(host.Wash, "chkSameFlowRateAsMain", false);
            SampleAndWash.Set(host.Wash, "txtFlowRate", 3);
            SampleAndWash.Set(host.Wash, "chkSameInletsAsMain", false);
            SampleAndWash.Choose(host.Wash, "cboInletA", "A4");
            SampleAndWash.Choose(host.Wash, "cboInletB", "B2");
            SampleAndWash.Set(host.Wash, "txtPercentB", 25);
            SampleAndWash.Set(host.Wash, "chkFillSystem", true);
            using (var loaded = host.SaveAndReload())
            {
                string text = loaded.Method.ToText();
                Assert.Contains("Instruction 2 of WashBlocks/WashInlets", text);
                // The text is matched exactly, including the two spaces before "uses".
                Assert.Contains("Instruction 1 of WashBlocks/WashFlow  uses: Pressure control", text);
                Assert.Contains("Instruction 1 of WashBlocks/FillSystem", text);
                Assert.Contains("Variable Inlet A (Column Wash) = A4", text);
                Assert.Contains("Variable Inlet B (Column Wash) = B2", text);
                Assert.Contains("Variable Percent B (Column Wash) = 25", text);
                Assert.Contains("Variable Flow rate (Column Wash) = 3", text);
                // The inlet is checked through the combo text and the numbers through FloatValue,
                // showing the reloaded panel is filled from the saved method.
                Assert.Equal("B2", Find<ComboBox>(loaded.Wash, "cboInletB").Text);
                Assert.Equal(3f, Value(loaded.Wash, "txtFlowRate"));
                Assert.Equal(25f, Value(loaded.Wash, "txtPercentB"));
            }
        }
    }

    [Fact]
    public void WashUntilATotalVolume()
    {
        using (var host = new SampleAndWash())
        {
            // Only the total volume changes here, and the method text shows the plain Wash block.
            SampleAndWash.Set(host.Wash, "txtTotalWashVolume", 7);
            using (var loaded = host.SaveAndReload())
            {
                string text = loaded.Method.ToText();
                Assert.Contains("Block Wash  [WashBlocks/Wash]", text);
                Assert.Contains("Variable Column wash volume = 7", text);
                // This check confirms the conditional block is absent when no condition was
                // chosen.
                Assert.DoesNotContain("Conditional column wash", text);
                Assert.Equal(7f, Value(loaded.Wash, "txtTotalWashVolume"));
            }
        }
    }

    /// <summary>"UV less than" watches instruction 4, "Stable UV" instructions 1 and 2 of the
    /// conditional options; both end the wash at the maximum volume.</summary>
    [Theory]
    [InlineData("UV less than", "Instruction 4 of WashBlocks/ConditionalWashOptions", "Variable UV less than (Column Wash) = -2")]
    [InlineData("Stable UV", "Instruction 2 of WashBlocks/ConditionalWashOptions", "Variable Accepted UV fluctuation (Column Wash) = 0.5")]
    public void WashUntilAUvConditionOrTheMaximumVolume(string condition, string watch, string variable)
    {
        using (var host = new SampleAndWash())
        {
            // The overload with no value is used for the radio button; the combo overload takes
            // the condition text.
            SampleAndWash.Choose(host.Wash, "radWashUntilCondition");
            SampleAndWash.Choose(host.Wash, "cboWashUntilConditions", condition);
            // All three condition fields are set in both cases, but each case asserts only the
            // variable its condition uses.
            SampleAndWash.Set(host.Wash, "txtUVLessThan", -2);
            SampleAndWash.Set(host.Wash, "txtStabilityTime", 2);
            SampleAndWash.Set(host.Wash, "txtAcceptedUVFluctuation", 0.5f);
            SampleAndWash.Set(host.Wash, "txtMaxWashVolume", 12);
            using (var loaded = host.SaveAndReload())
            {
                string text = loaded.Method.ToText();
                Assert.Contains("Block Conditional column wash  [WashBlocks/Conditional column wash]", text);
                // The leading spaces are part of the match, so each instruction line must carry at
                // least that indentation. Instruction 3 is checked in both cases.
                Assert.Contains("    " + watch, text);
                Assert.Contains("  Instruction 3 of WashBlocks/ConditionalWashOptions", text);
                Assert.Contains(variable, text);
                Assert.Contains("Variable Max column wash volume = 12", text);
                Assert.True(Find<RadioButton>(loaded.Wash, "radWashUntilCondition").Checked);
                Assert.Equal(condition, Find<ComboBox>(loaded.Wash, "cboWashUntilConditions").Text);
            }
        }
    }
}
