/*
 * Tests the elution panel end to end. Each test builds a method from SystemData.Load, binds a
 * panel to a new Elution phase through HostFixture.Bind, and sets controls found by name. It then
 * round-trips the method through HostFixture.SaveAndLoad and asserts on the text from ToText and
 * on a second panel bound to the reloaded phase. The save runs inside the using block, while the
 * first panel is still bound and shown. Other tests change method-wide settings and call
 * UpdateGUIWithNewMethodInformation to check how the panel follows them.
 */
using System.Windows.Forms;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.StandIn;
using CydaTra.UNICORN.HIC.PhaseProperties.ElutionProperty;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using CydaTra.UNICORN.HIC.PhaseProperties.SampleApplicationProperty;
using Xunit;
using static HostFixture;

/// <summary>The elution panel driven as the example host drives it, on the stand-in system of
/// StandInSystem.xml (a small system with fraction collector 1, base unit CV, column 0.962 ml).</summary>
public class ElutionPanelTests
{
    /// <summary>
    /// Each call builds a method of its own, so no test sees another test's phases.
    /// </summary>
    static StandInMethod NewMethod() { return new StandInMethod(SystemData.Load()); }

    /// <summary>Binds a new panel to the phase and shows it in a form, as the host shows it.</summary>
    static Form Show(StandInMethod method, MethodPhase phase, out ElutionPropertyControl panel)
    {
        panel = HostFixture.Bind<ElutionPropertyControl>(method, phase);
        // The caller disposes the returned form, and disposing a WinForms form also disposes the
        // panel added to it.
        var form = new Form { Width = 780, Height = 800 };
        form.Controls.Add(panel);
        form.Show();
        return form;
    }

    [Fact]
    public void IsocraticElutionWithFillIsSavedAndShownAgain()
    {
        var method = NewMethod();
        ElutionPropertyControl panel;
        using (Show(method, method.AddPhase("Elution"), out panel))
        {
            // The values are set straight on the named controls before the save; this test does
            // not call ValidateChildren.
            Find<RadioButton>(panel, "radIsocratic").Checked = true;
            Box(panel, "txtIsocraticPercB").FloatValue = 35;
            Box(panel, "txtIsocraticLength").FloatValue = 4;
            Find<CheckBox>(panel, "chkFillSystem").Checked = true;
            // SaveAndLoad returns a new method, and reassigning it makes every assertion below
            // read the reloaded method rather than the edited one.
            method = HostFixture.SaveAndLoad(method);
        }

        string text = method.ToText();
        // Isocratic elution with fill must bring in both the isocratic instructions and the
        // elution fill instruction, and no linear gradient block.
        Assert.Contains("Instruction 1 of ElutionBlocks/IsocraticInstructions", text);
        Assert.Contains("Instruction 1 of ElutionBlocks/FillSystem", text);
        Assert.Contains("Block Isocratic  [ElutionBlocks/Isocratic]", text);
        Assert.Contains("Variable Percent B (Elution) = 35", text);
        Assert.Contains("Variable Isocratic elution length = 4", text);
        Assert.DoesNotContain("Linear gradient", text);
        // The reloaded method has only the one phase, so a fresh panel bound to Phases[0] shows
        // what was saved.
        using (Show(method, method.Phases[0], out panel))
        {
            Assert.True(Find<RadioButton>(panel, "radIsocratic").Checked);
            Assert.Equal(35f, Box(panel, "txtIsocraticPercB").FloatValue);
            Assert.Equal(4f, Box(panel, "txtIsocraticLength").FloatValue);
            Assert.True(Find<CheckBox>(panel, "chkFillSystem").Checked);
        }
    }

    [Fact]
    public void GradientOfLinearStepAndStepWithFillSegmentsIsSavedAndShownAgain()
    {
        var method = NewMethod();
        ElutionPropertyControl panel;
        using (Show(method, method.AddPhase("Elution"), out panel))
        {
            // A new phase already has one segment row (the base unit test below reads row 0 of a
            // fresh panel), so two clicks give the three rows filled here.
            var grid = Find<DataGridView>(panel, "dgvGradientSegments");
            Find<Button>(panel, "btnAddSegment").PerformClick();
            Find<Button>(panel, "btnAddSegment").PerformClick();
            // Each row holds the type, target %B and length of a segment; the loop fills grid
            // columns 1 to 3 and leaves column 0 untouched.
            object[,] segments = { { "Linear", 40f, 10f }, { "Step", 60f, 2f }, { "Step with fill", 100f, 5f } };
            for (int row = 0; row < 3; row++)
                for (int column = 1; column <= 3; column++)
                    grid[column, row].Value = segments[row, column - 1];
            method = HostFixture.SaveAndLoad(method);
        }

        string text = method.ToText();
        Assert.Contains("Block Gradient segment_(1)", text);
        Assert.Contains("Block Gradient segment_(2)", text);
        Assert.Contains("Block Gradient segment_(3)", text);
        // The four leading spaces show that the method settings fill instruction, brought in by
        // the step with fill segment, is nested inside a block.
        Assert.Contains("    Instruction 1 of MethodSettingsBlocks/FillSystem", text);
        Assert.Contains("Variable Gradient target for elution segment_(1) = 40", text);
        Assert.Contains("Variable Length of elution gradient segment_(1) = 10", text);
        Assert.Contains("Variable Gradient target for elution segment_(2) = 60", text);
        // A step keeps its length in the elution segment length and writes 0 as gradient length:
        // segment 2, a step to 60 of length 2, gives 2 and 0.
        Assert.Contains("Variable Length of elution segment_(2) = 2", text);
        Assert.Contains("Variable Length of elution gradient segment_(2) = 0", text);
        Assert.Contains("Variable Length of elution segment_(3) = 5", text);
        // The gradient ends with a step, so it is not finalized.
        Assert.DoesNotContain("Finalize Gradient", text);
        using (Show(method, method.Phases[0], out panel))
        {
            var grid = Find<DataGridView>(panel, "dgvGradientSegments");
            Assert.Equal(3, grid.RowCount);
            // Indexing is grid[column, row]: [1, 2] is the type of the third segment and [2, 1]
            // the target of the second.
            Assert.Equal("Step with fill", grid[1, 2].Value);
            Assert.Equal(60f, grid[2, 1].Value);
            Assert.Equal(5f, grid[3, 2].Value);
        }
    }

    [Fact]
    public void DelayedFractionationStartsCollectingInsideTheIsocraticElution()
    {
        var method = NewMethod();
        ElutionPropertyControl panel;
        using (Show(method, method.AddPhase("Elution"), out panel))
        {
            Find<RadioButton>(panel, "radIsocratic").Checked = true;
            Box(panel, "txtIsocraticLength").FloatValue = 5;
            Find<CheckBox>(panel, "chkDelayedFractionation").Checked = true;
            Box(panel, "txtDelayFractionation").FloatValue = 0.5f;
            Find<RadioButton>(panel, "radCollectInFrac").Checked = true;
            method = HostFixture.SaveAndLoad(method);
        }

        string text = method.ToText();
        // Both blocks are nested in the Isocratic block, the only block of the phase that has blocks inside.
        Assert.Contains("    Block Delay fractionation", text);
        Assert.Contains("    Block Start frac (Elution)", text);
        Assert.Contains("Variable Delay fractionation with = 0.5", text);
        // The 5 typed as isocratic length minus the 0.5 fractionation delay gives the 4.5 that is
        // saved.
        Assert.Contains("Variable Isocratic elution length = 4.5", text);
        Assert.Contains("Block Stop frac (Elution)", text);
    }

    [Fact]
    public void GradientIsFinalizedWithTheSystemDefaultVolume()
    {
        var method = NewMethod();
        ElutionPropertyControl panel;
        using (Show(method, method.AddPhase("Elution"), out panel))
        {
            // Nothing is edited, so the text shows the panel's defaults: a linear gradient to 100
            // %B, finalized with a volume of 2.
            method = HostFixture.SaveAndLoad(method);
        }

        string text = method.ToText();
        Assert.Contains("Block Linear gradient", text);
        Assert.Contains("Variable Gradient target (Elution) = 100", text);
        Assert.Contains("Block Finalize Gradient", text);
        Assert.Contains("Variable Finalize gradient volume = 2", text);
    }

    [Fact]
    public void FinalizeVolumeFollowsTheSystemDefaultUntilTheUserChoosesOne()
    {
        var method = NewMethod();
        ElutionPropertyControl panel;
        using (var form = Show(method, method.AddPhase("Elution"), out panel))
        {
            var volume = Box(panel, "txtFinalizeGradientVolume");
            // Turning BufferProStatus on and telling the panel about it moves the default finalize
            // volume from 2 to 7, in both the box and the method variable.
            method.BufferProStatus = true;
            panel.UpdateGUIWithNewMethodInformation();
            Assert.Equal(7f, volume.FloatValue);
            Assert.Equal(7f, method.FindVariable("Finalize gradient volume").Value);

            // Once 3 is typed and the form validated, switching BufferProStatus back off no longer
            // resets the box, and the 3 survives the save.
            volume.FloatValue = 3;
            form.ValidateChildren();
            method.BufferProStatus = false;
            panel.UpdateGUIWithNewMethodInformation();
            Assert.Equal(3f, volume.FloatValue);
            method = HostFixture.SaveAndLoad(method);
        }
        Assert.Equal(3f, method.FindVariable("Finalize gradient volume").Value);
    }

    [Fact]
    public void LengthsFollowTheMethodBaseUnit()
    {
        var method = NewMethod();
        ElutionPropertyControl panel;
        using (Show(method, method.AddPhase("Elution"), out panel))
        {
            // Lengths move from CV to ml by the column volume. The default gradient segment of 20
            // CV becomes 20 × 0.962 = 19.24 ml, and the isocratic 1.5 CV becomes 1.443 ml. The
            // finalize volume stays at 2.
            method.BaseRetentionForMainBlock = RetentionTypeName.Volume;
            panel.UpdateGUIWithNewMethodInformation();
            var grid = Find<DataGridView>(panel, "dgvGradientSegments");
            Assert.Equal(20 * 0.962f, (float)grid[3, 0].Value, 3);
            Assert.Equal(1.5f * 0.962f, Box(panel, "txtIsocraticLength").FloatValue, 2);
            Assert.Equal("Length (ml)", grid.Columns[3].HeaderText);
            Assert.Equal(2f, Box(panel, "txtFinalizeGradientVolume").FloatValue);
        }
    }

    [Fact]
    public void ContinuingFractionationIsOfferedOnlyWhenThePreviousPhaseLeavesItRunning()
    {
        var method = NewMethod();
        SampleApplicationPropertyControl sample;
        ElutionPropertyControl panel;
        // The sample application panel is bound but never shown. Both panels share one method, so
        // its change reaches the elution panel without any save.
        using (sample = HostFixture.Bind<SampleApplicationPropertyControl>(method, method.AddPhase("Sample Application")))
        using (Show(method, method.AddPhase("Elution"), out panel))
        {
            var continueOngoing = Find<RadioButton>(panel, "radCollectContinue");
            Assert.False(continueOngoing.Enabled);

            // Collecting in the fraction collector and leaving out the stop in the sample phase
            // leaves fractionation running, and this enables continuing in elution.
            Find<RadioButton>(sample, "radCollectInFrac").Checked = true;
            Find<CheckBox>(sample, "chkIncludeFractionationStop").Checked = false;
            Assert.True(continueOngoing.Enabled);
        }
    }
}
