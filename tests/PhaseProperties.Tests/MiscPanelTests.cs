/*
 * Binds the miscellaneous panel without a form, sets its message and timer steps, saves and loads
 * the method, and checks the loaded variables and a second panel bound to the loaded phase.
 */
using System.Windows.Forms;
using CydaTra.UNICORN.API.StandIn;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using CydaTra.UNICORN.HIC.PhaseProperties.MiscProperty;
using Xunit;
using static HostFixture;

public class MiscPanelTests
{
    [Fact]
    public void SettingsSavedWithTheMethodShowAgainInANewPanel()
    {
        var method = HostFixture.NewMethod();
        var phase = method.AddPhase("Miscellaneous");
        StandInMethod loaded;
        using (var panel = HostFixture.Bind<MiscPropertyControl>(method, phase))
        {
            // Binding alone gives the phase settings but no instructions yet.
            Assert.NotNull(phase.Settings);
            Assert.Empty(phase.Items);

            Find<CheckBox>(panel, "chkMessage").Checked = true;
            // The message is typed with surrounding spaces: the saved variable holds it trimmed,
            // while the panel bound to the loaded phase shows it as typed.
            Find<TextBox>(panel, "txtMessage").Text = " Change the buffer ";
            Find<CheckBox>(panel, "chkTimer").Checked = true;
            Find<MimeraFloatInputBox>(panel, "txtTimerPauseTime").FloatValue = 2.5f;
            loaded = HostFixture.SaveAndLoad(method);
        }

        Assert.Empty(method.Errors);
        Assert.Equal("Change the buffer", loaded.FindVariable("Message").Text);
        Assert.Equal(2.5f, loaded.FindVariable("Timer").Value);
        using (var panel = HostFixture.Bind<MiscPropertyControl>(loaded, loaded.Phases[0]))
        {
            Assert.True(Find<CheckBox>(panel, "chkMessage").Checked);
            Assert.Equal(" Change the buffer ", Find<TextBox>(panel, "txtMessage").Text);
            Assert.True(Find<CheckBox>(panel, "chkTimer").Checked);
            Assert.Equal(2.5f, Find<MimeraFloatInputBox>(panel, "txtTimerPauseTime").FloatValue);
            // Set mark was never checked, so it stays off after the reload.
            Assert.False(Find<CheckBox>(panel, "chkSetMark").Checked);
        }
        Assert.Empty(loaded.Errors);
    }
}
