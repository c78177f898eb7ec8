/*
 * Tests the fractionation control as the sample application and wash panels embed it.
 * SampleAndWash builds a method with a sample application phase followed by a wash phase, shows
 * both panels in one form, and offers helpers that set controls by name and answer the modal
 * dialogs that buttons open. Its SaveAndReload round-trips the method and returns a new host on
 * the loaded copy. The tests compare the method text and the control's property data before and
 * after reload, check the start and stop frac blocks each wash mode writes, check the
 * signal-dependent limits and units, and check how a fractionation left running is offered to the
 * next phase.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Linq;
using System.Windows.Forms;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.API.StandIn;
using CydaTra.UNICORN.HIC.PhaseProperties.Fractionation;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using CydaTra.UNICORN.HIC.PhaseProperties.SampleApplicationProperty;
using CydaTra.UNICORN.HIC.PhaseProperties.WashProperty;
using Xunit;
using static HostFixture;

/// <summary>The example host's method of a sample application phase followed by a wash phase, on
/// the stand-in system of StandInSystem.xml (fraction collector 1, outlet valve, loop valve, system
/// flow up to 25 ml/min, base unit CV), both panels shown side by side in one form.</summary>
sealed class SampleAndWash : IDisposable
{
    /// <summary>
    /// The width leaves room for both panels side by side.
    /// </summary>
    readonly Form form = new Form { Width = 1500, Height = 820 };
    public readonly StandInMethod Method;
    public readonly SampleApplicationPropertyControl Sample;
    public readonly WashPropertyControl Wash;

    /// <summary>
    /// The public constructor makes a new two-phase method. The private one binds panels to a
    /// method that already exists, as SaveAndReload needs.
    /// </summary>
    public SampleAndWash() : this(NewMethod()) { }

    SampleAndWash(StandInMethod method)
    {
        Method = method;
        // Phases[0] and Phases[1] are the sample application and wash phases, in the order
        // NewMethod adds them.
        Sample = HostFixture.Bind<SampleApplicationPropertyControl>(method, method.Phases[0]);
        Wash = HostFixture.Bind<WashPropertyControl>(method, method.Phases[1]);
        // Starting the wash panel at the sample panel's right edge keeps the two from overlapping.
        Wash.Left = Sample.Right;
        form.Controls.Add(Sample);
        form.Controls.Add(Wash);
        form.Show();
    }

    static StandInMethod NewMethod()
    {
        StandInMethod method = HostFixture.NewMethod();
        method.AddPhase("SampleApplication");
        method.AddPhase("Wash");
        return method;
    }

    /// <summary>Saves the method and binds new panels to the loaded phases (this form is closed).</summary>
    public SampleAndWash SaveAndReload()
    {
        // Errors are checked on the old method, and on the loaded method only after new panels are
        // bound to it. The caller must switch to the returned host, since this one is disposed.
        StandInMethod loaded = HostFixture.SaveAndLoad(Method);
        Assert.Empty(Method.Errors);
        Dispose();
        var host = new SampleAndWash(loaded);
        Assert.Empty(loaded.Errors);
        return host;
    }

    /// <summary>
    /// Disposing the form also disposes both panels added to it.
    /// </summary>
    public void Dispose() { form.Dispose(); }

    /// <summary>
    /// The overloads differ by value type: a float needs a float input box of that name, and a bool
    /// needs a check box.
    /// </summary>
    public static void Set(Control control, string name, float value) { Find<MimeraFloatInputBox>(control, name).FloatValue = value; }
    public static void Set(Control control, string name, bool value) { Find<CheckBox>(control, name).Checked = value; }
    public static void Choose(Control control, string name) { Find<RadioButton>(control, name).Checked = true; }
    public static void Choose(Control control, string name, string item) { Find<ComboBox>(control, name).SelectedItem = item; }

    /// <summary>Clicks the button; the dialog it opens is given to answer, then closed with OK.</summary>
    public static void ClickAndAnswer(Control control, string button, Action<Form> answer)
    {
        // PerformClick on a button that opens a modal dialog does not return until the dialog
        // closes. A WinForms timer still ticks inside the dialog's message loop, so every 50 ms
        // the tick looks for the dialog. Once it is found, the timer is stopped, answer is run,
        // and OK is clicked, which closes the dialog and lets PerformClick return.
        using (var timer = new Timer { Interval = 50 })
        {
            timer.Tick += (s, e) =>
            {
                // Modal is true only for a form shown with ShowDialog, which singles out the
                // dialog among the open forms.
                Form dialog = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Modal);
                if (dialog == null) return;
                // Stopping before answering keeps a later tick from handling the same dialog
                // twice.
                timer.Stop();
                answer(dialog);
                Find<Button>(dialog, "btnOK").PerformClick();
            };
            timer.Start();
            Find<Button>(control, button).PerformClick();
        }
    }
}

/// <summary>The fractionation control and its two dialogs as the sample application and wash
/// panels embed them, and the fractionation state one phase hands to the next.</summary>
public class FractionationTests
{
    /// <summary>Every property of the data, nested settings included, as one line.</summary>
    static string Describe(object data)
    {
        // Class-typed properties other than string are described recursively inside braces, and
        // every other property shows its value. Two objects with equal settings therefore give
        // equal strings.
        return string.Join("; ", data.GetType().GetProperties().Select(p => p.Name + "=" +
            (p.PropertyType.IsClass && p.PropertyType != typeof(string) ? "{" + Describe(p.GetValue(data)) + "}" : p.GetValue(data))));
    }

    [Fact]
    public void BothDialogsTakeTheirValuesIntoTheMethodAndTheSavedFractionationData()
    {
        using (var host = new SampleAndWash())
        {
            SampleApplicationPropertyControl panel = host.Sample;
            // Collects in the fraction collector with fixed volume and peak fractionation into 8
            // ml tubes, with no stop at the end of the phase.
            SampleAndWash.Choose(panel, "radCollectInFrac");
            SampleAndWash.Choose(panel, "cboFractionationType", "Fixed volume and peak fractionation");
            SampleAndWash.Choose(panel, "cboFractionationDestination", "Tube 8 ml");
            SampleAndWash.Set(panel, "txtFixedFractionationVolume", 1.5f);
            SampleAndWash.Set(panel, "txtMaxPeakFractionationVolume", 2.5f);
            SampleAndWash.Set(panel, "chkIncludeFractionationStop", false);
            SampleAndWash.ClickAndAnswer(panel, "btnAdvanced", dialog =>
            {
                SampleAndWash.Choose(dialog, "cboStartPosition", "First tube");
                SampleAndWash.Choose(dialog, "cboLastTubeReached", "Direct flow to waste");
            });
            SampleAndWash.ClickAndAnswer(panel, "btnPeakFractionationSettings", dialog =>
            {
                SampleAndWash.Choose(dialog, "cboSignal", "UV2");
                SampleAndWash.Choose(dialog, "cboMode", "Level and slope");
                SampleAndWash.Choose(dialog, "radUserMinPeakWidth");
                SampleAndWash.Set(dialog, "txtMinPeakWidth", 0.5f);
                SampleAndWash.Set(dialog, "txtStartLevel", 12);
                SampleAndWash.Set(dialog, "txtEndLevel", 8);
                SampleAndWash.Set(dialog, "txtStartSlope", 150);
                SampleAndWash.Set(dialog, "txtEndSlope", 90);
            });
            // The property data is captured as one string before the save, so it can be compared
            // with the reloaded panel's data.
            string saved = Describe(Find<FractionationControl>(panel, "fractionationControl").UpdateAndGetPropertyData());

            using (var loaded = host.SaveAndReload())
            {
                string text = loaded.Method.ToText();
                foreach (string line in new[] { "Frac tube type (Sample Appl) = Tube 8 ml", "Frac volume (Sample Appl) = 1.5",
                    "Peak frac volume (Sample Appl) = 2.5", "Frac start position (Sample Appl) = First tube",
                    "Last tube filled action (Sample Appl) = Direct flow to waste", "Peak frac source (Sample Appl) = UV2",
                    "Peak frac mode (Sample Appl) = Level and slope", "Peak frac min peak width (Sample Appl) = 0.5",
                    "Peak frac start level (Sample Appl) = 12", "Peak frac end level (Sample Appl) = 8",
                    "Peak frac start slope (Sample Appl) = 150", "Peak frac end slope (Sample Appl) = 90" })
                    Assert.Contains("Variable " + line, text);
                // With the stop option cleared, the sample phase writes no stop frac block.
                Assert.DoesNotContain("Stop frac (Sample Appl)", text);
                Assert.Equal(saved, Describe(Find<FractionationControl>(loaded.Sample, "fractionationControl").UpdateAndGetPropertyData()));
            }
        }
    }

    [Fact]
    public void OutletFractionationTakesTheMaximumNumberOfFractionsFromTheAdvancedDialog()
    {
        using (var host = new SampleAndWash())
        {
            SampleAndWash.Choose(host.Wash, "radCollectInOutletValve");
            SampleAndWash.Choose(host.Wash, "cboFractionationDestination", "Next outlet");
            SampleAndWash.Set(host.Wash, "txtFixedFractionationVolume", 3);
            string range = null;
            SampleAndWash.ClickAndAnswer(host.Wash, "btnAdvanced", dialog =>
            {
                // The range label is read while the dialog is open, before OK closes it.
                range = Find<Label>(dialog, "lblMaxNumberOfFractionsRange").Text;
                Find<MimeraIntegerInputBox>(dialog, "txtMaxNumberOfFractions").IntegerValue = 5;
            });
            // The dialog offers 1 to 10 fractions, and the panel allows fixed volumes from 0.100
            // to 1000.000.
            Assert.Equal("[1 - 10]", range);
            Assert.Equal("[0.100 - 1000.000]", Find<Label>(host.Wash, "lblFixedFractionationVolumeLimits").Text);

            using (var loaded = host.SaveAndReload())
            {
                string text = loaded.Method.ToText();
                Assert.Contains("Variable Outlet frac start position (Column Wash) = Next outlet", text);
                Assert.Contains("Variable Outlet frac max no of frac (Column Wash) = 5", text);
                Assert.Contains("Variable Outlet frac volume (Column Wash) = 3", text);
            }
        }
    }

    /// <summary>Start and stop frac blocks of the wash phase per mode and type: a start block first
    /// stops every other kind of fractionation, then starts its own; the stop block ends it.</summary>
    [Theory]
    [InlineData("radCollectInFrac", "Fixed volume fractionation", "Peak 2, OutletPeak 2, Outlet 2, Frac 3, Frac 1", "Frac 2")]
    [InlineData("radCollectInFrac", "Peak fractionation", "Frac 2, OutletPeak 2, Outlet 2, Frac 3, Settings 1, Peak 1", "Peak 2")]
    [InlineData("radCollectInFrac", "Fixed volume and peak fractionation", "OutletPeak 2, Outlet 2, Frac 3, Frac 1, Settings 1, Peak 1", "Peak 2, Frac 2")]
    [InlineData("radCollectInOutletValve", "Fixed volume fractionation", "Peak 2, Frac 2, OutletPeak 2, Outlet 1", "Outlet 2")]
    [InlineData("radCollectInOutletValve", "Peak fractionation", "Peak 2, Frac 2, Outlet 2, Settings 1, OutletPeak 1", "OutletPeak 2")]
    [InlineData("radCollectInOutletValve", "Fixed outlet", "Peak 2, Frac 2, OutletPeak 2, Outlet 1", "Outlet 2")]
    [InlineData("radCollectOff", null, null, "Peak 2, Frac 2, OutletPeak 2, Outlet 2")]
    [InlineData("radCollectContinue", null, null, "Peak 2, Frac 2, OutletPeak 2, Outlet 2")]
    public void EachModeAndTypeStartsAndStopsItsOwnFractionation(string mode, string type, string start, string stop)
    {
        StandInMethod method = HostFixture.NewMethod();
        MethodPhase phase = method.AddPhase("Wash");
        // The panel is bound but not shown, and SavePhase writes the choices straight into the
        // phase.
        using (var panel = HostFixture.Bind<WashPropertyControl>(method, phase))
        {
            SampleAndWash.Choose(panel, mode);
            if (type != null) SampleAndWash.Choose(panel, "cboFractionationType", type);
            panel.SavePhase();
        }
        // Each child instruction is named by a short label for its source and its number, so "Frac
        // 3, Frac 1" means instructions 3 then 1 of WashFractionation. In these rows, each
        // source's instruction 2 is the one that appears in stop blocks.
        var shortNames = new Dictionary<string, string> { { "WashFractionation", "Frac" }, { "WashPeakFractionation", "Peak" },
            { "WashOutletFractionation", "Outlet" }, { "WashOutletPeakFractionation", "OutletPeak" }, { "PeakFractionationSettings", "Settings" } };
        Func<string, string> instructions = block =>
        {
            MethodItem item = phase.Items.FirstOrDefault(i => i.Name == block);
            // Returns null when the phase has no block of that name; the off and continue rows
            // expect this for the start block.
            return item == null ? null : string.Join(", ", item.Children.Select(i => shortNames[i.Source] + " " + i.Instruction));
        };
        Assert.Equal(start, instructions("Start frac (Column Wash)"));
        Assert.Equal(stop, instructions("Stop frac (Column Wash)"));
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void PeakLevelAndSlopeLimitsAndUnitsFollowTheSignal()
    {
        using (var host = new SampleAndWash())
        {
            SampleAndWash.Choose(host.Wash, "radCollectInFrac");
            SampleAndWash.Choose(host.Wash, "cboFractionationType", "Peak fractionation");
            var seen = new List<string>();
            SampleAndWash.ClickAndAnswer(host.Wash, "btnPeakFractionationSettings", dialog =>
            {
                // The first entry is the list of offered signals. Then, for Cond and UV2, one
                // entry each holds the start level unit and range and the end slope unit and
                // range.
                seen.Add(string.Join(", ", Find<ComboBox>(dialog, "cboSignal").Items.Cast<object>()));
                foreach (string signal in new[] { "Cond", "UV2" })
                {
                    SampleAndWash.Choose(dialog, "cboSignal", signal);
                    seen.Add(string.Join(" ", new[] { "lblStartLevelUnit", "lblStartLevelRange", "lblEndSlopeUnit", "lblEndSlopeRange" }.Select(n => Find<Label>(dialog, n).Text)));
                }
            });
            // Cond limits are mS/cm from 0 to 999.999. UV2 shows mAU with a start level from -6000
            // to 6000 and an end slope up to 9999.
            Assert.Equal(new[] { "UV1, UV2, UV3, Cond", "mS/cm [0.000 - 999.999] mS/cm/min [0.000 - 999.999]", "mAU [-6000.000 - 6000.000] mAU/min [0.000 - 9999.000]" }, seen);
        }
    }

    [Fact]
    public void AFractionationLeftRunningIsOfferedToTheNextPhaseToContinue()
    {
        using (var host = new SampleAndWash())
        {
            var events = new List<GenericEventArgs>();
            // Every generic event the method raises is recorded, and only the last one is checked.
            host.Method.Generic += (s, e) => events.Add((GenericEventArgs)e);
            RadioButton washContinue = Find<RadioButton>(host.Wash, "radCollectContinue");
            Assert.False(washContinue.Enabled);

            // Collecting through the outlet valve with no stop at the end leaves fractionation
            // running, and continue becomes available in the wash panel.
            SampleAndWash.Choose(host.Sample, "radCollectInOutletValve");
            SampleAndWash.Set(host.Sample, "chkIncludeFractionationStop", false);
            Assert.True(washContinue.Enabled);
            GenericEventArgs raised = events.Last();
            // The last event is PhaseDataExchangeUpdated, and its data names the sending phase and
            // the item exchanged.
            Assert.Equal((int)GenericEventType.PhaseDataExchangeUpdated, raised.eventTypeCode);
            Assert.Equal(new[] { "SampleApplication", "FractionationThroughPhase" }, ((StringCollection)raised.eventTypeData).Cast<string>());
            washContinue.Checked = true;

            using (var loaded = host.SaveAndReload())
            {
                RadioButton reloadedContinue = Find<RadioButton>(loaded.Wash, "radCollectContinue");
                // After reload, continue is both enabled and checked. Neither the sample stop
                // block nor the wash start block is written, only the wash stop block.
                Assert.True(reloadedContinue.Enabled && reloadedContinue.Checked);
                string text = loaded.Method.ToText();
                Assert.DoesNotContain("Stop frac (Sample Appl)", text);
                Assert.DoesNotContain("Start frac (Column Wash)", text);
                Assert.Contains("Block Stop frac (Column Wash)", text);

                // Turning the stop back on in the reloaded sample panel disables continue in the
                // reloaded wash panel at once, without another save.
                SampleAndWash.Set(loaded.Sample, "chkIncludeFractionationStop", true);
                Assert.False(reloadedContinue.Enabled);
            }
        }
    }
}
