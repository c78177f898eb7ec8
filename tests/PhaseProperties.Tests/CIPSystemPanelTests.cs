/*
 * Drives the CIP system panel's checked lists, boxes and check boxes, then checks the saved method
 * text and a panel bound to the reloaded phase. EditSaveAndReload calls ValidateChildren before
 * saving, so boxes that take their values on validation hold them when the method is written.
 * MethodOnSystemWithOptions and SlowerSystem build changed SystemData from the data file.
 * SaveAndLoadOn writes the method to a temporary file and loads it against a given system, and the
 * column and performance test classes also use it. Click and Checked reach the lists by name
 * through Find.
 */
using System;
using System.Windows.Forms;
using CydaTra.UNICORN.API.StandIn;
using CydaTra.UNICORN.HIC.PhaseProperties.CIPSystemProperty;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using Xunit;
using static HostFixture;

/// <summary>The CIP system panel driven as the example host drives it, on the stand-in system of
/// StandInSystem.xml (inlets A1-A7, B1-B7, S1-S7, column positions By-pass and 1-5, outlets Frac, W1,
/// W2 and Out 1-10, a loop valve, system flow 0.001-25 ml/min).</summary>
public class CIPSystemPanelTests
{
    static Form Show(StandInMethod method, MethodPhase phase, out CIPSystemPropertyControl panel)
    {
        panel = HostFixture.Bind<CIPSystemPropertyControl>(method, phase);
        var form = new Form { Width = 800, Height = 760 };
        form.Controls.Add(panel);
        form.Show();
        return form;
    }

    /// <summary>Clicks a list item as a user does (the item toggles, then the list reacts).</summary>
    static void Click(Control panel, string list, string item)
    {
        var box = Find<CheckedListBox>(panel, list);
        int i = box.Items.IndexOf(item);
        box.SetItemChecked(i, !box.GetItemChecked(i));
        box.SelectedIndex = i;
    }

    /// <summary>Edits a new phase, saves and loads the method, and binds a new panel to the loaded
    /// phase; check gets the method text and the new panel.</summary>
    static void EditSaveAndReload(StandInMethod method, Action<CIPSystemPropertyControl> edit, Action<string, CIPSystemPropertyControl> check)
    {
        CIPSystemPropertyControl panel;
        using (var form = Show(method, method.AddPhase("CIP System"), out panel))
        {
            edit(panel);
            // ValidateChildren runs validation on every child control, so boxes holding typed
            // values pass them on before the save.
            form.ValidateChildren();
            var loaded = HostFixture.SaveAndLoad(method);
            Assert.Empty(method.Errors);
            method = loaded;
        }
        using (Show(method, method.Phases[0], out panel)) check(method.ToText(), panel);
        Assert.Empty(method.Errors);
    }

    /// <summary>The data file's system with the optional parts this panel cleans (Q inlets,
    /// accumulator, Frac 2).</summary>
    static StandInMethod MethodOnSystemWithOptions()
    {
        var system = SystemData.Load();
        // The added instructions and the enabled second fraction collector give the panel optional
        // parts to clean, checked in the settings test as the Q inlets, accumulator and Fraction
        // collector 2 blocks.
        system.Instructions.AddRange(new[] { "Accumulator wash", "BufferPro pH" });
        // List Find returns null when no component has that display name, so a renamed component
        // fails here with a null reference.
        system.Components.Find(c => c.DisplayName == "Fraction collector 2 (F9-R)").IsEnabled = true;
        return new StandInMethod(system);
    }

    /// <summary>Another system whose flow is at most 10 ml/min: a method saved on the data file's
    /// system is converted when it is loaded on this one.</summary>
    internal static SystemData SlowerSystem()
    {
        var system = SystemData.Load();
        system.SystemName = "Slower lab system";
        // Only the flow maximum changes, from the data file's 25 to 10 ml/min, so a saved 20
        // ml/min is out of range once the method is converted.
        system.FindParameter("System flow", "Flow rate").Max = 10;
        return system;
    }

    /// <summary>Saves the method and loads it on another system (the host converts it).</summary>
    internal static StandInMethod SaveAndLoadOn(StandInMethod method, SystemData system)
    {
        // GetTempFileName creates an empty file. The finally block deletes it whether the save or
        // the load throws or the load returns.
        string path = System.IO.Path.GetTempFileName();
        try
        {
            method.Save(path);
            return StandInMethod.Load(path, system);
        }
        finally { System.IO.File.Delete(path); }
    }

    static string[] Checked(Control panel, string list)
    {
        var box = Find<CheckedListBox>(panel, list);
        // CheckedItems follows list order, so the expected arrays are written in that order, for
        // example Frac before W1.
        var items = new string[box.CheckedItems.Count];
        box.CheckedItems.CopyTo(items, 0);
        return items;
    }

    [Fact]
    public void FlowPathsAreSavedAndShownAgain()
    {
        EditSaveAndReload(HostFixture.NewMethod(), panel =>
        {
            Click(panel, "chklstInletA", "A1"); // the last one checked stays checked
            Click(panel, "chklstInletB", "B3");
            // With B3 now checked, this second click on A1 leaves B3 as the only checked inlet, as
            // the reloaded lists show.
            Click(panel, "chklstInletA", "A1");
            Click(panel, "chklstSampleInlet", "S2");
            Click(panel, "chklstOutlet", "W1");
            // All checks By-pass and Positions 1-5. The click on Position 5 then unchecks it and
            // leaves five positions, so path 5 ends on Position 4 and the total counts 5 x 10 ml.
            Find<CheckBox>(panel, "chkAllColumnPosition").Checked = true;
            Click(panel, "chklstColumnPosition", "Position 5");
            Assert.Equal("110", Find<Label>(panel, "lblTotalVolumeNumber").Text); // 5 positions x 10 ml, 60 ml a sample inlet
        }, (text, panel) =>
        {
            // Five flow paths (the most of 1 inlet, 2 outlets, 5 column positions), B inlets first.
            Assert.Contains("Block Flow path_(5)", text);
            Assert.DoesNotContain("Flow path_(6)", text);
            Assert.Contains("Variable Inlet B for flow path_(1) = B3", text);
            Assert.Contains("Variable Column position for flow path_(5) = Position 4", text);
            Assert.Contains("Variable Outlet for flow path_(2) = W1", text);
            Assert.Contains("Variable Outlet for flow path_(5) = W1", text);
            // One sample inlet gives a single sample inlet block, numbered 1.
            Assert.Contains("    Block Sample inlet_(1)  [CIPSystemBlocks/Sample inlet]", text);
            Assert.Contains("Variable Sample inlet for maintenance_(1) = S2", text);
            Assert.Equal(new[] { "B3" }, Checked(panel, "chklstInletB"));
            Assert.Empty(Checked(panel, "chklstInletA"));
            Assert.Equal(new[] { "S2" }, Checked(panel, "chklstSampleInlet"));
            Assert.Equal(new[] { "Frac", "W1" }, Checked(panel, "chklstOutlet"));
            Assert.Equal(5, Checked(panel, "chklstColumnPosition").Length);
        });
    }

    [Fact]
    public void CleaningSettingsAreSavedAndShownAgain()
    {
        EditSaveAndReload(MethodOnSystemWithOptions(), panel =>
        {
            Find<MimeraFloatInputBox>(panel, "txtFlowRate").FloatValue = 5;
            Find<MimeraFloatInputBox>(panel, "txtVolume").FloatValue = 20;
            Find<MimeraFloatInputBox>(panel, "txtPauseFor").FloatValue = 2;
            Find<CheckBox>(panel, "chkPauseManually").Checked = true;
            Find<TextBox>(panel, "txtComment").Text = "0.5 M NaOH";
            Find<CheckBox>(panel, "chkPhCell").Checked = true;
            Find<CheckBox>(panel, "chkSampleLoop").Checked = true;
            // Three loops give blocks for loops 1 to 3, so no loop 4 block may appear.
            Find<ComboBox>(panel, "cboNbrOfLoops").SelectedItem = "3";
            Find<MimeraFloatInputBox>(panel, "txtVolumeForSampleLoop").FloatValue = 15;
            Find<CheckBox>(panel, "chkQInlets").Checked = true;
            Find<CheckBox>(panel, "chkFractionCollectorSecondary").Checked = true;
        }, (text, panel) =>
        {
            Assert.Contains("Instruction 3 of CIPSystemBlocks/Messages and pauses", text);
            Assert.Contains("Variable Message for manual pause = 0.5 M NaOH", text);
            Assert.Contains("Instruction 1 of CIPSystemBlocks/CIP pH cell", text);
            Assert.Contains("Block Pump wash", text);
            Assert.Contains("Variable Wash Q inlets = All", text);
            Assert.Contains("Variable Flow rate (System maintenance) = 5", text);
            Assert.Contains("Variable Volume for flow path_(1) = 20", text);
            Assert.Contains("    Block Sample loop maintenance loop 3", text);
            Assert.DoesNotContain("loop 4", text);
            Assert.Contains("Variable Volume for sample loop 3 = 15", text);
            Assert.Contains("Block Accumulator maintenance", text);
            Assert.Contains("Block Fraction collector 2 maintenance", text);
            Assert.Contains("Variable Pause at end of system maintenance phase = 2", text);
            Assert.Equal(5f, Find<MimeraFloatInputBox>(panel, "txtFlowRate").FloatValue);
            Assert.Equal(2f, Find<MimeraFloatInputBox>(panel, "txtPauseFor").FloatValue);
            Assert.True(Find<CheckBox>(panel, "chkPauseManually").Checked);
            Assert.Equal("0.5 M NaOH", Find<TextBox>(panel, "txtComment").Text);
            Assert.True(Find<CheckBox>(panel, "chkPhCell").Checked);
            Assert.Equal("3", Find<ComboBox>(panel, "cboNbrOfLoops").Text);
            Assert.True(Find<CheckBox>(panel, "chkQInlets").Checked);
            Assert.True(Find<CheckBox>(panel, "chkFractionCollectorSecondary").Checked);
            // Q inlets 80, 20 ml a position, loop cleaning 5 + 3 x 15 + 5, accumulator 34, Frac 2 6.
            Assert.Equal("195", Find<Label>(panel, "lblTotalVolumeNumber").Text);
        });
    }

    [Fact]
    public void PressureControlOfTheMethodSettingsIsFollowed()
    {
        var method = HostFixture.NewMethod();
        CIPSystemPropertyControl panel;
        using (Show(method, method.AddPhase("CIP System"), out panel))
        {
            // Checking a sample inlet brings in the sample pump pressure variable checked below.
            Click(panel, "chklstSampleInlet", "S1");
            // The loaded copy is not kept. The assertions read this method after the bound panel
            // has handled the change.
            HostFixture.SaveAndLoad(method);
            method.SetVariable("Pressure control", "Pre column pressure");
            // The change is raised while the panel is still bound, so the panel sets its own
            // pressure variables. Pre column pressure in the settings becomes System pressure and
            // Sample pressure in this phase.
            method.RaiseMethodChanged();
        }
        Assert.Equal("System pressure", method.FindVariable("Pressure control (System maintenance)").Text);
        Assert.Equal("Sample pressure", method.FindVariable("Sample pump pressure ctrl(System maintenance)").Text);
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void AConvertedMethodKeepsTheFlowInRangeAndTellsOfTheChange()
    {
        var method = HostFixture.NewMethod();
        CIPSystemPropertyControl panel;
        using (Show(method, method.AddPhase("CIP System"), out panel))
        {
            Find<MimeraFloatInputBox>(panel, "txtFlowRate").FloatValue = 20;
            method = SaveAndLoadOn(method, SlowerSystem());
        }
        using (Show(method, method.Phases[0], out panel))
        {
            // The conversion is raised with a panel bound, so the panel brings the flow down to
            // the slower system's maximum of 10 ml/min and records the change.
            method.RaiseMethodConverted();
            Assert.Equal(10f, Find<MimeraFloatInputBox>(panel, "txtFlowRate").FloatValue);
        }
        // The list gives the phase name, then the tab-indented change line.
        Assert.Equal(new[] { "CIP System", "\tFlow rate changed from 20 ml/min to 10 ml/min" }, method.ConvertChanges);
        Assert.Equal("10", method.FindVariable("Flow rate (System maintenance)").Text);
        Assert.Empty(method.Errors);
    }
}
