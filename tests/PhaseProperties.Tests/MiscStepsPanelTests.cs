/*
 * Sets the new chromatogram, mark, delay volume, message and pause options on a miscellaneous
 * panel bound without a form, then saves and loads the method. It checks the order of the written
 * steps, the variables, and a panel bound to the loaded phase.
 */
using System;
using System.Windows.Forms;
using CydaTra.UNICORN.API.StandIn;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using CydaTra.UNICORN.HIC.PhaseProperties.MiscProperty;
using Xunit;
using static HostFixture;

/// <summary>The misc steps that MiscPanelTests leaves out: new chromatogram, mark, delay volume and
/// the pause after a message, in the order the phase runs them.</summary>
public class MiscStepsPanelTests
{
    [Fact]
    public void ChromatogramMarkDelayAndPausedMessageAreSavedInOrderAndShownAgain()
    {
        var method = new StandInMethod(SystemData.Load());
        // The panel is disposed at the end of this block, after SaveAndLoad has replaced method
        // with the loaded copy, so every check below reads the file's contents.
        using (var panel = HostFixture.Bind<MiscPropertyControl>(method, method.AddPhase("Miscellaneous")))
        {
            Find<CheckBox>(panel, "chkNewChromatogram").Checked = true;
            Find<TextBox>(panel, "txtNewChromatogram").Text = "Second run";
            Find<CheckBox>(panel, "chkSetMark").Checked = true;
            Find<TextBox>(panel, "txtSetMark").Text = "Start";
            Find<CheckBox>(panel, "chkDelayVolume").Checked = true;
            Find<MimeraFloatInputBox>(panel, "txtDelayVolume").FloatValue = 1.5f;
            Find<CheckBox>(panel, "chkMessage").Checked = true;
            Find<TextBox>(panel, "txtMessage").Text = "Change the buffer";
            Find<CheckBox>(panel, "chkPauseAfterMessage").Checked = true;
            method = HostFixture.SaveAndLoad(method);
        }
        string n = Environment.NewLine;
        // One Contains over the joined lines pins their order and adjacency: two misc
        // instructions, the Method Delay block, then two more, each line after the first at
        // exactly two spaces of indent.
        Assert.Contains("  Instruction 1 of Miscellaneous/Misc" + n + "  Instruction 2 of Miscellaneous/Misc" + n + "  Block Method Delay  [Miscellaneous/Method Delay]" + n
            + "  Instruction 3 of Miscellaneous/Misc" + n + "  Instruction 4 of Miscellaneous/Misc" + n, method.ToText());
        Assert.Equal("Second run", method.FindVariable("Chromatogram name").Text);
        Assert.Equal("Start", method.FindVariable("Set mark").Text);
        // The delay volume is kept as the variable's value, while chromatogram name and mark are
        // kept as text.
        Assert.Equal(1.5f, method.FindVariable("Method delay").Value);
        using (var panel = HostFixture.Bind<MiscPropertyControl>(method, method.Phases[0]))
        {
            Assert.Equal("Second run", Find<TextBox>(panel, "txtNewChromatogram").Text);
            Assert.Equal("Start", Find<TextBox>(panel, "txtSetMark").Text);
            Assert.Equal(1.5f, Find<MimeraFloatInputBox>(panel, "txtDelayVolume").FloatValue);
            Assert.True(Find<CheckBox>(panel, "chkPauseAfterMessage").Checked);
        }
        Assert.Empty(method.Errors);
    }
}
