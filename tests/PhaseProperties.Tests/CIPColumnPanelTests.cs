/*
 * Drives the CIP column panel through its step grid and buttons, then checks both the saved method
 * text and a panel bound to the reloaded phase. Show binds a panel to a phase inside a visible
 * form. EditSaveAndReload chains edit, save, load and a second Show, so the round-trip tests see
 * what reopening the method would show. Grid, Click and Column reach child controls by name
 * through Find, so the tests depend on names such as dgvCipSteps and btnAddCIPStep. The assertions
 * pair grid columns 1, 2, 4, 5, 7 and 8 with the solution message, inlet A, percent B, linear
 * gradient, length and flow variables.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.StandIn;
using CydaTra.UNICORN.HIC.PhaseProperties.CIPColumnProperty;
using Xunit;
using static HostFixture;

/// <summary>The CIP column panel driven as the example host drives it, on the stand-in system of
/// StandInSystem.xml (base unit CV, ion exchange column of 0.962 ml, 0.7 cm diameter, flow 1 ml/min,
/// system flow 0.001-25 ml/min).</summary>
public class CIPColumnPanelTests
{
    /// <summary>
    /// Showing the form creates the window handles of the panel and its grid, which some WinForms
    /// events and cell edits need. The out parameter hands back the bound panel, and the returned
    /// form is what callers dispose; disposing a form also disposes the controls it holds.
    /// </summary>
    static Form Show(StandInMethod method, MethodPhase phase, out CIPColumnPropertyControl panel)
    {
        panel = HostFixture.Bind<CIPColumnPropertyControl>(method, phase);
        var form = new Form { Width = 950, Height = 600 };
        form.Controls.Add(panel);
        form.Show();
        return form;
    }

    static DataGridView Grid(Control panel) { return Find<DataGridView>(panel, "dgvCipSteps"); }

    static void Click(Control panel, string button) { Find<Button>(panel, button).PerformClick(); }

    /// <summary>Edits a new phase, saves and loads the method, and binds a new panel to the loaded
    /// phase; check gets the method text and the new panel's grid.</summary>
    static void EditSaveAndReload(StandInMethod method, Action<CIPColumnPropertyControl> edit, Action<string, DataGridView> check)
    {
        CIPColumnPropertyControl panel;
        // The first form is disposed before the reloaded method is shown, so the edited panel is
        // gone before the second one binds.
        using (Show(method, method.AddPhase("CIP Column"), out panel))
        {
            edit(panel);
            // DoEvents processes queued window messages, such as the grid's pending edit handling,
            // before the save, so the saved text reflects the last edits.
            Application.DoEvents();
            var loaded = HostFixture.SaveAndLoad(method);
            // Errors are checked on the edited method before the variable is replaced, because
            // after the assignment only the loaded method can be inspected.
            Assert.Empty(method.Errors);
            method = loaded;
        }
        // Phases[0] is taken as the CIP phase, which holds when the new method had no other phase
        // before AddPhase.
        using (Show(method, method.Phases[0], out panel)) check(method.ToText(), Grid(panel));
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void BufferProImportsItsInstructionsBeforeAndAfterTheSteps()
    {
        var method = HostFixture.NewMethod();
        method.BufferProStatus = true;
        EditSaveAndReload(method, panel => { }, (text, grid) =>
        {
            // If the trailing instruction is missing, after is -1, and the last comparison fails
            // because any found step index is at least 0.
            int before = text.IndexOf("Instruction 3 of MethodSettingsBlocks/BufferPro"), after = text.IndexOf("Instruction 2 of MethodSettingsBlocks/BufferPro");
            Assert.True(before >= 0 && before < text.IndexOf("InitPhase") && text.IndexOf("step_(1)") < after);
        });
    }

    [Fact]
    public void EditedStepsAreSavedAndShownAgain()
    {
        EditSaveAndReload(HostFixture.NewMethod(), panel =>
        {
            var grid = Grid(panel);
            // Row 0 gets solution, inlet, flow 2.5 and length 3, which come back as the step_(1)
            // variables.
            grid[1, 0].Value = "1M NaOH";
            grid[2, 0].Value = "A3";
            grid[8, 0].Value = 2.5f;
            grid[7, 0].Value = 3f;
            grid.CurrentCell = grid[1, 0];
            // Two adds give three rows. Row 1 is edited and row 2 is made current, so Remove
            // deletes it, which is why step_(3) must be absent.
            Click(panel, "btnAddCIPStep");
            Click(panel, "btnAddCIPStep");
            grid[1, 1].Value = "Water";
            // Column 5 on makes step 2 a linear gradient. Its gradient length of 3 was never typed
            // into row 1, yet it matches row 0's length.
            grid[5, 1].Value = true;
            grid[4, 1].Value = 50f;
            grid.CurrentCell = grid[1, 2];
            Click(panel, "btnRemoveCIPStep");
        }, (text, grid) =>
        {
            // Init, the steps in order, then the method settings.
            Assert.True(text.IndexOf("InitPhase") < text.IndexOf("step_(1)") && text.IndexOf("step_(1)") < text.IndexOf("Block Column maintenance step_(2)"));
            // The last step must come before the method settings instruction.
            Assert.True(text.IndexOf("step_(2)") < text.IndexOf("Instruction 7 of MethodSettingsBlocks"));
            Assert.DoesNotContain("step_(3)", text);
            Assert.Contains("Variable Flow rate for column maintenance step_(1) = 2.5", text);
            Assert.Contains("Variable Length of column maintenance step_(1) = 3", text);
            Assert.Contains("Variable Inlet A for column maintenance step_(1) = A3", text);
            Assert.Contains("    Instruction 1 of CIPColumnBlocks/LinearGradient (step 2)", text);
            Assert.Contains("Variable Gradient length of column maintenance step_(2) = 3", text);
            Assert.Contains("Variable Percent B for column maintenance step_(2) = 50", text);
            Assert.Contains("Variable Message for column maintenance step_(2) = Maintenance solution: Water", text);
            Assert.Equal(2, grid.RowCount);
            Assert.Equal("1M NaOH", grid[1, 0].Value);
            Assert.Equal("A3", grid[2, 0].Value);
            Assert.Equal(2.5f, Convert.ToSingle(grid[8, 0].Value));
            Assert.Equal(3f, Convert.ToSingle(grid[7, 0].Value));
            Assert.Equal("Water", grid[1, 1].Value);
            Assert.Equal(true, grid[5, 1].Value);
        });
    }

    /// <summary>
    /// Joins one column's cell values, row by row, with single spaces, so a whole column compares
    /// as one string. Convert.ToString turns a null cell into an empty string.
    /// </summary>
    static string Column(DataGridView grid, int column)
    {
        var values = new string[grid.RowCount];
        for (int row = 0; row < grid.RowCount; row++) values[row] = Convert.ToString(grid[column, row].Value);
        return string.Join(" ", values);
    }

    [Fact]
    public void SuggestedStepsForTheIonExchangeColumnAreSavedAndShownAgain()
    {
        var method = HostFixture.NewMethod();
        // With volume as the base retention, the suggested lengths appear in ml rather than CV.
        method.BaseRetentionForMainBlock = RetentionTypeName.Volume;
        EditSaveAndReload(method, panel => Click(panel, "btnGetDefault"), (text, grid) =>
        {
            // Half the column's 1 ml/min; lengths of 2 and 4 CV of 0.962 ml.
            Assert.Equal("0.5 0.5 0.5 0.5 0.5", Column(grid, 8));
            Assert.Equal("1.924 3.848 1.924 1.924 3.848", Column(grid, 7));
            Assert.Equal("2M NaCl", grid[1, 0].Value);
            Assert.Equal("Equilibration/storage solution", grid[1, 4].Value);
            // The saved length keeps the same ml value shown in the grid.
            Assert.Contains("Variable Length of column maintenance step_(5) = 3.848", text);
            Assert.Contains("Variable Message for column maintenance step_(2) = Maintenance solution: 1M NaOH", text);
        });
    }

    [Fact]
    public void RestoreLeavesOneDefaultStep()
    {
        EditSaveAndReload(HostFixture.NewMethod(), panel =>
        {
            // Loading the suggestions first gives five rows, so the reset has to drop back to one
            // step with an empty solution and length 1.
            Click(panel, "btnGetDefault");
            Click(panel, "btnResetTable");
        }, (text, grid) =>
        {
            Assert.Equal(1, grid.RowCount);
            Assert.Equal("", grid[1, 0].Value);
            Assert.DoesNotContain("step_(2)", text);
            Assert.Contains("Variable Length of column maintenance step_(1) = 1", text);
        });
    }

    [Fact]
    public void LengthsAndFlowsFollowTheUnitsOfTheMethod()
    {
        var method = HostFixture.NewMethod();
        CIPColumnPropertyControl panel;
        using (Show(method, method.AddPhase("CIP Column"), out panel))
        {
            Click(panel, "btnGetDefault");
            // The units change after the rows exist, so this checks that existing rows are
            // converted, not that new rows are made in the new units.
            method.BaseRetentionForMainBlock = RetentionTypeName.Volume;
            method.FindVariable("Flow rate").LinearFlow = true;
            // The change is raised on the method before the panel redraws, so the redraw reads the
            // changed units.
            method.RaiseMethodChanged();
            panel.UpdateGUIWithNewMethodInformation();
            var grid = Grid(panel);
            Assert.Equal("Volume  (ml)", grid.Columns[7].HeaderText);
            // The range is the system's 0.001-25 ml/min times 60, over pi x 0.35 x 0.35 = 0.385
            // cm2: 0.06 / 0.385 gives 0.16, and 1500 / 0.385 gives 3897.67.
            Assert.Equal("Flow Rate [0.16-3897.67] cm/h", grid.Columns[8].HeaderText);
            Assert.Equal("1.924 3.848 1.924 1.924 3.848", Column(grid, 7));
            // 0.5 ml/min through 0.385 cm2 is 77.95 cm/h.
            Assert.Equal(77.95f, Convert.ToSingle(grid[8, 0].Value), 2);
            method = HostFixture.SaveAndLoad(method);
        }
        // The saved variables stay in ml/min and ml and carry only the LinearFlow flag.
        MethodVariable flow = method.FindVariable("Flow rate for column maintenance step_(1)");
        Assert.Equal(0.5f, (float)flow.Value, 3);
        Assert.True(flow.LinearFlow);
        Assert.Equal(1.924f, (float)method.FindVariable("Length of column maintenance step_(1)").Value, 3);
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void AfterConversionAFlowAboveTheNewRangeIsReported()
    {
        var method = HostFixture.NewMethod();
        CIPColumnPropertyControl panel;
        using (Show(method, method.AddPhase("CIP Column"), out panel))
        {
            // 20 ml/min fits the first system's 25 but lies above the slower system's 10.
            Grid(panel)[8, 0].Value = 20f;
            method = CIPSystemPanelTests.SaveAndLoadOn(method, CIPSystemPanelTests.SlowerSystem());
        }
        // This WinForms timer ticks on the UI thread. While a modal box blocks inside the
        // conversion, its message loop still delivers Tick.
        using (var timer = new Timer { Interval = 50 })
        {
            // The panel tells of the value moved into the new range in a message box; OK closes it.
            timer.Tick += delegate { foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToList()) f.Close(); };
            timer.Start();
            using (Show(method, method.Phases[0], out panel))
            {
                // A step added since the load has no earlier flow to compare with.
                Click(panel, "btnAddCIPStep");
                method.RaiseMethodConverted();
                Assert.Equal(10f, Convert.ToSingle(Grid(panel)[8, 0].Value));
            }
        }
        // The change list holds the phase name, then one tab-indented line per changed value. Only
        // step 1 appears.
        Assert.Equal(new[] { "CIP Column", "\tFlow rate of step 1 changed from 20 ml/min to 10 ml/min" }, method.ConvertChanges);
        Assert.Equal(10f, (float)method.FindVariable("Flow rate for column maintenance step_(1)").Value);
        Assert.Empty(method.Errors);
    }
}
