using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.API.StandIn;
using CydaTra.UNICORN.HIC.PhaseProperties.IntelligentPackingProperty;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using Xunit;
using static HostFixture;

/// <summary>The intelligent packing panel driven as the example host drives it. StandInSystem.xml
/// has a column the phase can't pack (the first) and one it can: 5 cm diameter hardware of 300 mm
/// with a verified resin and a 20 cm bed, on a system of at most 25 ml/min.</summary>
public class IntelligentPackingPanelTests
{
    /// <summary>
    /// Name of the column the phase can pack; tests look it up through method.System.FindColumn to
    /// compare the resin name the panel shows.
    /// </summary>
    const string PackableColumn = "Affinity 393 ml";

    /// <summary>
    /// A null column leaves the system's own column selected, and
    /// AChangedColumnEnablesOrDisablesThePhase shows that one can't be packed.
    /// </summary>
    static StandInMethod NewMethod(string column)
    {
        var method = new StandInMethod(SystemData.Load());
        if (column != null) method.SetColumn(column);
        return method;
    }

    /// <summary>
    /// The panel sits in a shown form so its controls are created and laid out, and so
    /// ValidateChildren and Application.OpenForms reach it; disposing the returned form closes it
    /// and disposes the panel with it.
    /// </summary>
    static Form Show(StandInMethod method, MethodPhase phase, out IntelligentPackingPropertyControl panel)
    {
        panel = HostFixture.Bind<IntelligentPackingPropertyControl>(method, phase);
        var form = new Form { Width = 780, Height = 800 };
        form.Controls.Add(panel);
        form.Show();
        return form;
    }

    /// <summary>Clicks the panel's button and closes the dialog it opens with OK, as a user would;
    /// returns the dialog (null when none opened).</summary>
    static Form OpenDialog(Control panel, string button)
    {
        Form dialog = null;
        using (var timer = new Timer { Interval = 50 })
        {
            // The panel's button opens its dialog modally, so PerformClick below doesn't return
            // until the dialog closes; this Timer ticks on the UI thread inside the dialog's own
            // message loop, the only place left to find and close it, polling every 50 ms until a
            // modal form shows up.
            timer.Tick += delegate
            {
                // The first modal form is taken as the dialog, and the cast below needs it to have
                // an AcceptButton set; the timer stops before the click so OK is pressed once.
                dialog = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Modal);
                if (dialog == null) return;
                timer.Stop();
                ((Button)dialog.AcceptButton).PerformClick();
            };
            timer.Start();
            Find<Button>(panel, button).PerformClick();
        }
        // A form shown modally is hidden, not disposed, when it closes, so callers can still read
        // its labels after the return.
        return dialog;
    }

    [Fact]
    public void ThePackableColumnIsEvaluated()
    {
        var method = NewMethod(PackableColumn);
        IntelligentPackingPropertyControl panel;
        using (Show(method, method.AddPhase("Intelligent Packing"), out panel))
        {
            // With a packable column the not-allowed label is hidden and the panel shows that
            // column's resin, its 20 cm bed and the times and ranges derived from the hardware.
            Assert.False(Find<Label>(panel, "lblIPPhaseNotAllowed").Visible);
            Assert.Equal(method.System.FindColumn(PackableColumn).Type.MediaName, Find<Label>(panel, "lblSelectedMedium").Text);
            Assert.Equal("20 cm", Find<Label>(panel, "lblShowTargetBedHeight").Text);
            // Free length 54.5 - 0.39 - 1.21 x 20 - 5 = 24.91 cm at 60 cm/h.
            Assert.Equal("24.9 min", Find<Label>(panel, "lblShowEstimatedTimeUntilBedContactWarning").Text);
            // 25 ml/min over the hydraulic area of 17.674 cm2.
            Assert.Equal("[0.000 - 84.869]", Find<Label>(panel, "lblAdapterVelocityRange").Text);
            Assert.Equal("[41 - 80]", Find<Label>(panel, "lblSlurryConcentrationRange").Text);
        }
        // No save comes before ToText, so these variables are what the panel put into the phase
        // while it was shown and closed.
        string text = method.ToText();
        Assert.Contains("Variable Column hydraulic area = 17.674", text);
        Assert.Contains("Variable Column hardware length = 54.11", text);
        Assert.Contains("Variable Volume for consolidation part 1 = 440.26", text);
        Assert.Contains("Variable Packing max pressure = 2", text);
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void VerifiedPackingTakesTheResinsSettingsAndIsShownAgain()
    {
        var method = NewMethod(PackableColumn);
        IntelligentPackingPropertyControl panel;
        using (Show(method, method.AddPhase("Intelligent Packing"), out panel))
        {
            // Verified settings take the packing factor from the resin, so its box is read-only.
            Assert.True(Box(panel, "txtPackingFactor").ReadOnly);
            // The save runs while the form still shows the bound panel; method now refers to the
            // loaded copy.
            method = HostFixture.SaveAndLoad(method);
        }
        string text = method.ToText();
        Assert.Contains("Information: Standard approved method", text);
        Assert.Contains("Packing factor: 1.21 / Adapter velocity during packing: 60 cm/h", text);
        Assert.Contains("Slurry recipe:  / Prepare 1.1 l slurry with 41% resin. / Exchange liquid in slurry to 0.4 M NaCl", text);
        Assert.Contains("    Block Consolidation part 2", text);
        Assert.Contains("Variable Packing factor = 1.21", text);
        // 60 cm/h over 17.674 cm2 is 17.67 ml/min.
        Assert.Contains("Variable Flow rate (Intelligent Packing) = 17.67", text);
        // The resin's conditioning flow, clamped to the system's 25 ml/min: 76.394 cm/h.
        Assert.Contains("Block Flow Conditioning", text);
        // 76.394 cm/h is 25 ml/min times 60 over the 19.635 cm2 bore of a 5 cm column; the
        // variable keeps that linear text, 25 as its value in ml/min, and is flagged as linear
        // flow.
        Assert.Contains("Variable Flow conditioning time = 30", text);
        MethodVariable conditioning = method.FindVariable("Flow rate (Flow Conditioning)");
        Assert.Equal("76.394", conditioning.Text);
        Assert.Equal(25f, (float)conditioning.Value, 2);
        Assert.True(conditioning.LinearFlow);
        // Shown again on the loaded phase, the panel restores the verified choice, the resin's
        // factor and the conditioning settings from the file.
        using (Show(method, method.Phases[0], out panel))
        {
            Assert.False(Find<RadioButton>(panel, "radCustomPackingSettings").Checked);
            Assert.Equal(1.21f, Box(panel, "txtPackingFactor").FloatValue);
            Assert.True(Find<CheckBox>(panel, "chkEnableFlowConditioning").Checked);
            Assert.Equal(30f, Box(panel, "txtFlowConditioningTime").FloatValue);
        }
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void CustomPackingIsSavedAndShownAgain()
    {
        var method = NewMethod(PackableColumn);
        IntelligentPackingPropertyControl panel;
        using (var form = Show(method, method.AddPhase("Intelligent Packing"), out panel))
        {
            // Custom settings free the packing factor, which then reads 1, and packing to a set
            // bed height takes the free length without the bed factor, as the comment below shows.
            Find<RadioButton>(panel, "radCustomPackingSettings").Checked = true;
            Find<RadioButton>(panel, "radPackToSpecificBedHeight").Checked = true;
            Find<CheckBox>(panel, "chkEnableFlowConditioning").Checked = false;
            Box(panel, "txtAdapterVelocity").Text = "45";
            // ValidateChildren runs the form's validation so the typed adapter velocity reaches
            // the panel before its labels are read and the method is saved.
            form.ValidateChildren();
            Assert.Equal(1f, Box(panel, "txtPackingFactor").FloatValue);
            // Free length 54.11 - 20 - 5 = 29.11 cm at 45 cm/h.
            Assert.Equal("38.8 min", Find<Label>(panel, "lblShowEstimatedTimeUntilBedContactWarning").Text);
            method = HostFixture.SaveAndLoad(method);
        }
        string text = method.ToText();
        Assert.Contains("Information: Customized method", text);
        Assert.Contains("Packing to target bed height / Adapter velocity during packing: 45 cm/h", text);
        // Custom packing leaves out the slurry recipe, and with conditioning unchecked no flow
        // conditioning block is written.
        Assert.DoesNotContain("Slurry recipe", text);
        Assert.Contains("    Block Pack to Target Bed Height", text);
        Assert.DoesNotContain("Flow Conditioning", text);
        // 45 cm/h times 17.674 cm2 over 60 is 13.2555, saved as 13.26 ml/min.
        Assert.Contains("Variable Flow rate (Intelligent Packing) = 13.26", text);
        // The reshown panel restores custom settings, bed height packing, conditioning off and 45
        // cm/h.
        using (Show(method, method.Phases[0], out panel))
        {
            Assert.True(Find<RadioButton>(panel, "radCustomPackingSettings").Checked);
            Assert.True(Find<RadioButton>(panel, "radPackToSpecificBedHeight").Checked);
            Assert.False(Find<CheckBox>(panel, "chkEnableFlowConditioning").Checked);
            Assert.Equal(45f, Box(panel, "txtAdapterVelocity").FloatValue);
        }
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void TheSlurryRecipeFollowsTheConcentrationAndIsShownAgain()
    {
        var method = NewMethod(PackableColumn);
        IntelligentPackingPropertyControl panel;
        // The recipe as the dialog label shows it, with a line feed between its two lines.
        const string recipe = "Prepare 0.86 l slurry with 50% resin.\nExchange liquid in slurry to 0.4 M NaCl and fill into the column.";
        using (var form = Show(method, method.AddPhase("Intelligent Packing"), out panel))
        {
            // Raising the concentration from the default 41% to 50% lowers the suggested slurry
            // from 1.1 l to 0.86 l.
            Box(panel, "txtSlurryConcentration").Text = "50";
            form.ValidateChildren();
            // The dialog is read after OpenDialog has closed it with OK.
            Assert.Equal(recipe, Find<Label>(OpenDialog(panel, "btnSlurryRecipe"), "lblSuggestedSlurryRecipe").Text);
            method = HostFixture.SaveAndLoad(method);
        }
        // The recipe is also written into the phase information, so it survives the file round
        // trip.
        Assert.Contains("Prepare 0.86 l slurry with 50% resin.", method.Phases[0].Information);
        using (Show(method, method.Phases[0], out panel))
        {
            Assert.Equal(50f, Box(panel, "txtSlurryConcentration").FloatValue);
            Assert.Equal(recipe, Find<Label>(OpenDialog(panel, "btnSlurryRecipe"), "lblSuggestedSlurryRecipe").Text);
        }
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void TheStandardVerifiedResinsAreListed()
    {
        var method = NewMethod(PackableColumn);
        IntelligentPackingPropertyControl panel;
        using (Show(method, method.AddPhase("Intelligent Packing"), out panel))
        {
            // The accepted combinations dialog lists the verified resins one row per item; the
            // packable column's resin row gives its bed height range in the second column.
            ListView resins = Find<ListView>(OpenDialog(panel, "btnAcceptedCombinations"), "lstMediaList");
            Assert.Equal(24, resins.Items.Count);
            ListViewItem resin = resins.Items.Cast<ListViewItem>().Single(i => i.Text == method.System.FindColumn(PackableColumn).Type.MediaName);
            Assert.Equal("15-30 cm", resin.SubItems[1].Text);
        }
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void TheColumnConnectionNamesTheChosenPositionsAndIsShownAgain()
    {
        var method = NewMethod(PackableColumn);
        IntelligentPackingPropertyControl panel;
        // The description names the column inlet and outlet positions and the hydraulic chamber
        // position picked in the combo box below.
        const string connection = "Connect the column inlet to Position 1A on the column position valve and the column outlet to Position 1B and Position 3B with a T-connection.\n"
            + "Connect the hydraulic chamber inlet to Position 3A on the column position valve";
        using (Show(method, method.AddPhase("Intelligent Packing"), out panel))
        {
            // Selecting by item text needs Position 3 to be in the combo box list.
            Find<ComboBox>(panel, "cboHydraulicColumnPosition").SelectedItem = "Position 3";
            Form dialog = OpenDialog(panel, "btnConnectionDescription");
            Label description = Find<Label>(dialog, "lblConnectionDescription");
            Assert.Equal(connection, description.Text);
            // The wrapped text is shown whole, above the OK button.
            int height = TextRenderer.MeasureText(connection, description.Font, new Size(560, 0), TextFormatFlags.WordBreak).Height;
            // MeasureText gives the height of the text wrapped at 560 pixels; the label must be at
            // least that tall and the OK button must start below it, so no line is cut or covered.
            Assert.True(description.Height >= height && Find<Button>(dialog, "btnOK").Top >= description.Bottom);
            method = HostFixture.SaveAndLoad(method);
        }
        Assert.Contains("Variable Column position for hydraulic chamber = Position 3", method.ToText());
        // Phase information holds the description with Environment.NewLine breaks, while the
        // dialog label uses line feeds.
        Assert.Contains(connection.Replace("\n", System.Environment.NewLine), method.Phases[0].Information);
        using (Show(method, method.Phases[0], out panel))
            Assert.Equal(connection, Find<Label>(OpenDialog(panel, "btnConnectionDescription"), "lblConnectionDescription").Text);
        Assert.Empty(method.Errors);
    }

    [Fact]
    public void AChangedColumnEnablesOrDisablesThePhase()
    {
        // On the system's own column the phase can't pack, so the panel shows the not-allowed
        // label and the phase gets no items.
        var method = NewMethod(null);
        MethodPhase phase = method.AddPhase("Intelligent Packing");
        IntelligentPackingPropertyControl panel;
        using (Show(method, phase, out panel))
        {
            Assert.True(Find<Label>(panel, "lblIPPhaseNotAllowed").Visible);
            Assert.Empty(phase.Items);

            // Each SetColumn is followed by RaiseColumnListChanged, which is how the panel learns
            // of the change; the phase then gets its blocks and the resin name in its information.
            method.SetColumn(PackableColumn);
            method.RaiseColumnListChanged();
            Assert.False(Find<Label>(panel, "lblIPPhaseNotAllowed").Visible);
            Assert.Contains("Block Consolidate and Compress Bed", method.ToText());
            Assert.Contains("Resin: " + method.System.FindColumn(PackableColumn).Type.MediaName, phase.Information);

            // The same hardware with a resin that is not verified: custom packing is chosen.
            ColumnInfo packable = method.System.FindColumn(PackableColumn);
            // 392.7 ml is the 19.635 cm2 bore times the 20 cm bed, and 61.1 cm/h is 20 ml/min
            // times 60 over 19.635, so the new column matches the packable hardware and bed and
            // differs in its resin.
            method.System.Columns.Add(new ColumnInfo { Type = new ColumnTypeData { Name = "Custom 393 ml",
                HardwareName = packable.Type.HardwareName, MediaName = "Home-made resin", BedHeight = 20 },
                Technique = packable.Technique, Diameter = 5, Volume = 392.7f, DefaultFlow = 20, LinearFlow = 61.1f });
            method.SetColumn("Custom 393 ml");
            method.RaiseColumnListChanged();
            Assert.True(Find<RadioButton>(panel, "radCustomPackingSettings").Checked);

            // Going back to the system's own column disables the phase again and clears the items
            // it had written.
            method.SetColumn(method.System.Column.Name);
            method.RaiseColumnListChanged();
            Assert.True(Find<Label>(panel, "lblIPPhaseNotAllowed").Visible);
            Assert.Empty(phase.Items);
        }
        Assert.Empty(method.Errors);
    }
}
