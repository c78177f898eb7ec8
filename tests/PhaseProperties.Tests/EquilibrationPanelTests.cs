/*
 * Tests the equilibration panel against the method it writes. Most tests go through
 * EditSaveAndReload, which edits a new phase, validates the form, saves and loads, then binds a
 * new panel to the loaded phase and hands its method text and panel to a check. The checks cover
 * instructions, blocks and variables in the text, the reloaded control state, and an empty error
 * list. Other tests change method-wide settings (system instructions, linear flow, base unit, a
 * conversion) and check how the panel's units, values and reported changes follow.
 */
using System;
using System.Windows.Forms;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.StandIn;
using CydaTra.UNICORN.HIC.PhaseProperties.EquilibrationProperty;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using Xunit;
using static HostFixture;

/// <summary>The equilibration panel driven as the example host drives it, on the stand-in system of
/// StandInSystem.xml (inlets A1-A7 and B1-B7, base unit CV, column 0.962 ml of 0.7 cm diameter,
/// method flow 1 ml/min).</summary>
public class EquilibrationPanelTests
{
    static StandInMethod NewMethod() { return new StandInMethod(SystemData.Load()); }

    static Form Show(StandInMethod method, MethodPhase phase, out EquilibrationPropertyControl panel)
    {
        panel = HostFixture.Bind<EquilibrationPropertyControl>(method, phase);
        // The caller disposes the returned form, which disposes the panel with it.
        var form = new Form { Width = 780, Height = 760 };
        form.Controls.Add(panel);
        form.Show();
        return form;
    }

    /// <summary>A new phase edited as a user would (boxes validated on leaving), the method saved
    /// and loaded, and a new panel bound to the loaded phase; check gets the method text.</summary>
    static void EditSaveAndReload(Action<EquilibrationPropertyControl> edit, Action<string, EquilibrationPropertyControl> check)
    {
        var method = NewMethod();
        EquilibrationPropertyControl panel;
        using (var form = Show(method, method.AddPhase("Equilibration"), out panel))
        {
            edit(panel);
            // Runs after the edits and before the save, as a user leaving the edited boxes would
            // trigger.
            form.ValidateChildren();
            // The edited method's errors are checked first, then the local variable is switched to
            // the loaded method.
            var loaded = HostFixture.SaveAndLoad(method);
            Assert.Empty(method.Errors);
            method = loaded;
        }
        // check gets the text of the loaded method, read after the new panel has been bound to it
        // and shown.
        using (Show(method, method.Phases[0], out panel)) check(method.ToText(), panel);
        // Errors are checked again once the second form and panel are disposed.
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void OwnInletsAreSavedAndShownAgain()
    {
        EditSaveAndReload(panel =>
        {
            // With same inlets as main cleared, the phase writes its own EqInlets instruction in
            // place of the method settings inlets.
            Find<CheckBox>(panel, "chkSameInletsAsMain").Checked = false;
            Find<ComboBox>(panel, "cboInletA").SelectedItem = "A3";
            Find<ComboBox>(panel, "cboInletB").SelectedItem = "B2";
        }, (text, panel) =>
        {
            Assert.Contains("Instruction 1 of EquilibrationBlocks/EqInlets", text);
            Assert.DoesNotContain("MethodSettingsBlocks/Inlets", text);
            Assert.Contains("Variable Inlet A (Equilibration) = A3", text);
            Assert.Contains("Variable Inlet B (Equilibration) = B2", text);
            Assert.False(Find<CheckBox>(panel, "chkSameInletsAsMain").Checked);
            Assert.Equal("A3", Find<ComboBox>(panel, "cboInletA").Text);
            Assert.Equal("B2", Find<ComboBox>(panel, "cboInletB").Text);
        });
    }

    [Fact]
    public void OwnFlowIsSavedAndShownAgain()
    {
        EditSaveAndReload(panel =>
        {
            Find<CheckBox>(panel, "chkSameFlowRateAsMain").Checked = false;
            // The value goes in as text, as a user types it, and comes back after reload as the
            // float 2.5.
            Box(panel, "txtFlowRate").Text = "2.5";
        }, (text, panel) =>
        {
            // The phase's own flow instruction is written with pressure control and replaces the
            // method settings flow rate instruction.
            Assert.Contains("Instruction 1 of EquilibrationBlocks/EqFlow  uses: Pressure control", text);
            Assert.DoesNotContain("MethodSettingsBlocks/FlowRate", text);
            Assert.Contains("Variable Flow rate (Equilibration) = 2.5", text);
            Assert.False(Find<CheckBox>(panel, "chkSameFlowRateAsMain").Checked);
            Assert.Equal(2.5f, Box(panel, "txtFlowRate").FloatValue);
        });
    }

    [Fact]
    public void PercentBIsSavedAndShownAgain()
    {
        EditSaveAndReload(panel => Box(panel, "txtPercentB").Text = "10", (text, panel) =>
        {
            Assert.Contains("Variable Percent B (Equilibration) = 10", text);
            Assert.Equal(10f, Box(panel, "txtPercentB").FloatValue);
        });
    }

    [Fact]
    public void WithoutFillTheSystemIsNotFilled()
    {
        // With fill switched off, both the fill instruction and the UV stable hold drop out of the
        // text.
        EditSaveAndReload(panel => Find<CheckBox>(panel, "chkFillSystem").Checked = false, (text, panel) =>
        {
            Assert.DoesNotContain("Instruction 1 of EquilibrationBlocks/FillSystem", text);
            Assert.DoesNotContain("Hold until UV stable signal", text);
            Assert.False(Find<CheckBox>(panel, "chkFillSystem").Checked);
        });
    }

    [Fact]
    public void WashingInletBAlsoWashesInletA()
    {
        EditSaveAndReload(panel =>
        {
            // Checking wash B checks wash A right away, on the same panel and before any save.
            Find<CheckBox>(panel, "chkWashInletB").Checked = true;
            Assert.True(Find<CheckBox>(panel, "chkWashInletA").Checked);
        }, (text, panel) =>
        {
            // Both washes must appear on consecutive lines indented by two spaces: gradient
            // instruction 3 then fill instruction 4, followed by gradient instruction 2 then fill
            // instruction 4 again.
            Assert.Contains("Instruction 3 of EquilibrationBlocks/Gradient" + Environment.NewLine + "  Instruction 4 of EquilibrationBlocks/FillSystem" + Environment.NewLine
                + "  Instruction 2 of EquilibrationBlocks/Gradient" + Environment.NewLine + "  Instruction 4 of EquilibrationBlocks/FillSystem", text);
            Assert.True(Find<CheckBox>(panel, "chkWashInletA").Checked);
            Assert.True(Find<CheckBox>(panel, "chkWashInletB").Checked);
        });
    }

    [Fact]
    public void EquilibrationUntilAVolumeIsSavedAndShownAgain()
    {
        // Typing a total volume is enough to leave the until-volume choice checked after reload,
        // with the Equilibrate block carrying volume 7.
        EditSaveAndReload(panel => Box(panel, "txtTotalEquilibrationVolume").Text = "7", (text, panel) =>
        {
            Assert.Contains("Block Equilibrate  [EquilibrationBlocks/Equilibrate]", text);
            Assert.Contains("Variable Equilibration volume = 7", text);
            Assert.True(Find<RadioButton>(panel, "radEquilibrateUntilVolume").Checked);
            Assert.Equal(7f, Box(panel, "txtTotalEquilibrationVolume").FloatValue);
        });
    }

    [Fact]
    public void EquilibrationUntilAConditionIsSavedAndShownAgain()
    {
        EditSaveAndReload(panel =>
        {
            Find<RadioButton>(panel, "radEquilibrateUntilCondition").Checked = true;
            Find<ComboBox>(panel, "cboEquilibrateUntilConditions").SelectedItem = "Conductivity greater than followed by stable conductivity";
            Box(panel, "txtCondGreaterThan").Text = "12.5";
            Box(panel, "txtStabilityTime").Text = "3";
            Box(panel, "txtAcceptedCondFluctuation").Text = "0.2";
            Box(panel, "txtMaxEquilibrationVolume").Text = "8";
        }, (text, panel) =>
        {
            // The conditional block nests a delay block, then the watch block of the chosen
            // condition, each indented by four spaces.
            Assert.Contains("Block Conditional equilibration  [EquilibrationBlocks/Conditional equilibration]" + Environment.NewLine
                + "    Block Delay before equilibration watch  [EquilibrationBlocks/Delay before equilibration watch]" + Environment.NewLine
                + "    Block Cond greater than and stable cond (Equilibration)", text);
            // The trailing space keeps this from also matching longer names that merely begin with
            // Equilibrate.
            Assert.DoesNotContain("Block Equilibrate ", text);
            Assert.Contains("Variable Conductivity greater than (Equilibration) = 12.5", text);
            Assert.Contains("Variable Signal stable time (Equilibration) = 3", text);
            Assert.Contains("Variable Accepted cond fluctuation (Equilibration) = 0.2", text);
            Assert.Contains("Variable Max equilibration volume = 8", text);
            Assert.True(Find<RadioButton>(panel, "radEquilibrateUntilCondition").Checked);
            Assert.Equal("Conductivity greater than followed by stable conductivity", Find<ComboBox>(panel, "cboEquilibrateUntilConditions").Text);
            Assert.Equal(12.5f, Box(panel, "txtCondGreaterThan").FloatValue);
            Assert.Equal(0.2f, Box(panel, "txtAcceptedCondFluctuation").FloatValue);
            Assert.Equal(8f, Box(panel, "txtMaxEquilibrationVolume").FloatValue);
        });
    }

    [Fact]
    public void WithoutAutozeroTheUVMonitorIsNotReset()
    {
        // Without autozero, fill instruction 1 stays, but fill instruction 2 and the UV stable
        // hold are left out.
        EditSaveAndReload(panel => Find<CheckBox>(panel, "chkAutozero").Checked = false, (text, panel) =>
        {
            Assert.Contains("Instruction 1 of EquilibrationBlocks/FillSystem", text);
            Assert.DoesNotContain("Hold until UV stable signal", text);
            Assert.DoesNotContain("Instruction 2 of EquilibrationBlocks/FillSystem", text);
            Assert.False(Find<CheckBox>(panel, "chkAutozero").Checked);
        });
    }

    /// <summary>
    /// Each row gives a condition, a line its watch must add and a line its variables must add. The
    /// typed 4 is checked only in the two rows whose conditions use a conductivity limit of that
    /// kind.
    /// </summary>
    [Theory]
    [InlineData("Conductivity greater than", "    Instruction 7 of EquilibrationBlocks/ConditionalEquilibrationOptions", "Variable Conductivity greater than (Equilibration) = 4")]
    [InlineData("Conductivity less than", "    Instruction 8 of EquilibrationBlocks/ConditionalEquilibrationOptions", "Variable Conductivity less than (Equilibration) = 4")]
    [InlineData("Conductivity less than followed by stable pH", "    Block Cond less than and stable pH (Equilibration)", "  Instruction 3 of EquilibrationBlocks/ConditionalEquilibrationOptions")]
    [InlineData("Stable UV", "    Instruction 5 of EquilibrationBlocks/ConditionalEquilibrationOptions", "Variable Accepted UV fluctuation (Equilibration)")]
    public void EachConditionPicksItsWatchBlocks(string condition, string watch, string variable)
    {
        var method = NewMethod();
        EquilibrationPropertyControl panel;
        using (Show(method, method.AddPhase("Equilibration"), out panel))
        {
            Find<RadioButton>(panel, "radEquilibrateUntilCondition").Checked = true;
            Find<ComboBox>(panel, "cboEquilibrateUntilConditions").SelectedItem = condition;
            Box(panel, "txtCondGreaterThan").Text = "4";
            // The phase is saved straight from the panel, with no ValidateChildren and no reload,
            // so the assertions read the edited method.
            panel.SavePhase();
        }
        string text = method.ToText();
        Assert.Contains(watch, text);
        Assert.Contains(variable, text);
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void WithoutAPHSensorNoPHConditionIsOffered()
    {
        // Removing the pH watch instruction from the system data before the method is built leaves
        // the panel no condition whose name mentions pH.
        var system = SystemData.Load();
        system.Instructions.Remove("Watch pH parameters");
        var method = new StandInMethod(system);
        EquilibrationPropertyControl panel;
        using (Show(method, method.AddPhase("Equilibration"), out panel))
        {
            foreach (string condition in Find<ComboBox>(panel, "cboEquilibrateUntilConditions").Items)
                Assert.DoesNotContain("pH", condition);
        }
    }

    [Fact]
    public void OwnLinearFlowIsWrittenAsVolumetricFlowAndConvertedWhenTheMethodLeavesLinearFlow()
    {
        var method = NewMethod();
        // Setting the main flow to linear before the panel is bound makes the panel show flow in
        // cm/h.
        method.FindVariable("Flow rate").LinearFlow = true;
        EquilibrationPropertyControl panel;
        using (var form = Show(method, method.AddPhase("Equilibration"), out panel))
        {
            Assert.Equal("cm/h", Find<Label>(panel, "lblFlowRateUnit").Text);
            Find<CheckBox>(panel, "chkSameFlowRateAsMain").Checked = false;
            Box(panel, "txtFlowRate").Text = "300";
            form.ValidateChildren();
            method = HostFixture.SaveAndLoad(method);
        }
        // 300 cm/h through 0.385 cm2 is 1.924 ml/min.
        MethodVariable flow = method.FindVariable("Flow rate (Equilibration)");
        // The variable holds the volumetric value but keeps its linear flag, so the linear choice
        // is remembered.
        Assert.Equal(1.924f, (float)flow.Value, 3);
        Assert.True(flow.LinearFlow);

        // Once the main flow is no longer linear, a new panel shows the stored 1.924 in ml/min and
        // converts nothing further.
        method.FindVariable("Flow rate").LinearFlow = false;
        using (Show(method, method.Phases[0], out panel))
        {
            Assert.Equal("ml/min", Find<Label>(panel, "lblFlowRateUnit").Text);
            Assert.Equal(1.924f, Box(panel, "txtFlowRate").FloatValue, 3);
        }
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void VolumesFollowTheMethodBaseUnit()
    {
        var method = NewMethod();
        EquilibrationPropertyControl panel;
        using (Show(method, method.AddPhase("Equilibration"), out panel))
        {
            // The default 5 CV becomes 5 × 0.962 = 4.81 ml once the base unit is volume.
            method.BaseRetentionForMainBlock = RetentionTypeName.Volume;
            panel.UpdateGUIWithNewMethodInformation();
            Assert.Equal(5 * 0.962f, Box(panel, "txtTotalEquilibrationVolume").FloatValue, 3);
            Assert.Equal("ml", Find<Label>(panel, "lblTotalEquilibrationVolumeUnit").Text);

            // At the method's 1 ml/min a volume of 4.81 ml takes 4.81 min.
            method.BaseRetentionForMainBlock = RetentionTypeName.Time;
            panel.UpdateGUIWithNewMethodInformation();
            Assert.Equal("min", Find<Label>(panel, "lblTotalEquilibrationVolumeUnit").Text);
            // After the switch to minutes, the stored value is still 4.81 when the method is
            // saved.
            method = HostFixture.SaveAndLoad(method);
        }
        Assert.Equal(4.81f, (float)method.FindVariable("Equilibration volume").Value, 3);
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void AfterConversionTheChangedMainFlowIsReported()
    {
        var method = NewMethod();
        EquilibrationPropertyControl panel;
        // A first save and reload gives a loaded method, and a fresh panel is bound to it below.
        using (Show(method, method.AddPhase("Equilibration"), out panel)) method = HostFixture.SaveAndLoad(method);

        using (Show(method, method.Phases[0], out panel))
        {
            // The host's conversion lowered the method flow before it tells the phases.
            method.SetVariable("Flow rate", 0.5f);
            // The bound panel follows the main flow, so the box shows 0.5 and the change is
            // recorded under the phase name.
            method.RaiseMethodConverted();
            Assert.Equal(0.5f, Box(panel, "txtFlowRate").FloatValue);
        }
        // ConvertChanges lists the phase name, then a tab-indented line giving the old and new
        // flow with their units.
        Assert.Equal(new[] { "Equilibration", "\tFlow rate changed from 1 ml/min to 0.5 ml/min" }, method.ConvertChanges);
        Assert.Contains("Variable Flow rate = 0.5", method.ToText());
        Assert.Empty(method.Errors);
    }
}
