using System.Windows.Forms;
using CydaTra.UNICORN.API.StandIn;
using CydaTra.UNICORN.HIC.PhaseProperties.ManualLoopFillProperty;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using Xunit;
using static HostFixture;

/// <summary>The manual loop fill panel driven as the example host drives it, on the stand-in
/// system of StandInSystem.xml (loop valve present, sample inlets S1-S7).</summary>
public class ManualLoopFillPanelTests
{
    /// <summary>
    /// The form gives the panel created, shown controls; disposing it closes the panel.
    /// </summary>
    static Form Show(StandInMethod method, MethodPhase phase, out ManualLoopFillPropertyControl panel)
    {
        panel = HostFixture.Bind<ManualLoopFillPropertyControl>(method, phase);
        var form = new Form { Width = 700, Height = 400 };
        form.Controls.Add(panel);
        form.Show();
        return form;
    }

    [Fact]
    public void LoopsFilledCompletelyAreSavedAndShownAgain()
    {
        var method = new StandInMethod(SystemData.Load());
        ManualLoopFillPropertyControl panel;
        using (var form = Show(method, method.AddPhase("Manual Loop Fill"), out panel))
        {
            // SelectedItem matches item text, so 3 and S3 must be in their lists; ValidateChildren
            // then passes the typed wash volume to the panel before the save.
            Find<ComboBox>(panel, "cboNbrOfLoops").SelectedItem = "3";
            Find<RadioButton>(panel, "radCompleteFill").Checked = true;
            Find<ComboBox>(panel, "cboWashInlet").SelectedItem = "S3";
            Find<MimeraFloatInputBox>(panel, "txtLoopWashVolume").Text = "8";
            form.ValidateChildren();
            method = HostFixture.SaveAndLoad(method);
        }
        string text = method.ToText();
        // Loop blocks are written from the highest loop down to loop 1; three loops give no fourth
        // block, and complete fill writes no finalize blocks.
        Assert.True(text.IndexOf("Block Loop 3 ") < text.IndexOf("Block Loop 2 ") && text.IndexOf("Block Loop 2 ") < text.IndexOf("Block Loop 1 "));
        Assert.Contains("    Block Loop 3 fill", text);
        Assert.DoesNotContain("Block Loop 4", text);
        Assert.DoesNotContain("Finalize sample injection", text);
        Assert.Contains("Variable Loop wash inlet (manual loop fill) = S3", text);
        Assert.Contains("Variable Loop wash volume (manual loop fill) = 8", text);
        using (Show(method, method.Phases[0], out panel))
        {
            Assert.Equal("3", Find<ComboBox>(panel, "cboNbrOfLoops").Text);
            Assert.True(Find<RadioButton>(panel, "radCompleteFill").Checked);
            Assert.Equal("S3", Find<ComboBox>(panel, "cboWashInlet").Text);
            Assert.Equal(8f, Find<MimeraFloatInputBox>(panel, "txtLoopWashVolume").FloatValue);
        }
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void PartialFillFinalizesTheInjectionOfEachLoop()
    {
        var method = new StandInMethod(SystemData.Load());
        ManualLoopFillPropertyControl panel;
        using (Show(method, method.AddPhase("Manual Loop Fill"), out panel))
        {
            Find<ComboBox>(panel, "cboNbrOfLoops").SelectedItem = "2";
            // SavePhase writes the phase into the method without a file round trip; with the fill
            // mode left as it is, two loops give one finalize block each.
            panel.SavePhase();
        }
        string text = method.ToText();
        Assert.Contains("    Block Finalize sample injection loop 2", text);
        Assert.Contains("    Block Finalize sample injection loop 1", text);
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void WithoutALoopValveThePhaseIsEmpty()
    {
        var system = SystemData.Load();
        // The loop valve is disabled on the loaded system data before the method is made from it,
        // which makes the phase unavailable.
        system.Components.Find(c => c.DisplayName == "Loop valve (V9-L)").IsEnabled = false;
        var method = new StandInMethod(system);
        MethodPhase phase = method.AddPhase("Manual Loop Fill");
        ManualLoopFillPropertyControl panel;
        using (Show(method, phase, out panel))
        {
            // The settings panel is hidden in favour of the not-allowed label, and saving leaves
            // the phase with no items.
            Assert.False(Find<Panel>(panel, "pnlManualLoopFill").Visible);
            Assert.True(Find<Label>(panel, "lblLoopFillNotAllowed").Visible);
            panel.SavePhase();
        }
        Assert.Empty(phase.Items);
        Assert.Empty(method.Errors);
    }
}
