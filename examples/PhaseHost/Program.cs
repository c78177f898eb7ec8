// Example host for the phase panels: does the host method editor's part through the stand-in API.
// It creates a method of the given phases (or loads a saved one), binds one panel per phase, shows
// each in a tab, saves every phase's settings and the method to a file, and raises host events.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.API.StandIn;

static class Program
{
    /// <summary>
    /// The names of the panels found in the library are appended to this text when it is printed,
    /// so the list matches what PanelTypes returns.
    /// </summary>
    const string Usage = "Usage: PhaseHost.exe [--system data.xml] Panel [Panel ...] [method.xml]\n"
        + "  Panel: the phases of a new method, in order. A method.xml that exists is loaded with its phases;\n"
        + "  Save writes to it (default method.xml). Panels: ";

    /// <summary>
    /// Windows Forms needs the single-threaded apartment on the thread that runs its message loop.
    /// </summary>
    [STAThread]
    static int Main(string[] args)
    {
        var rest = new List<string>(args);
        string systemFile = null;
        int s = rest.IndexOf("--system");
        // The option and its value are removed before the other arguments are sorted, so the data
        // file is taken neither as the method path nor as a panel; a trailing --system with no
        // value stays in the list and then fails the panel-name check.
        if (s >= 0 && s + 1 < rest.Count) { systemFile = rest[s + 1]; rest.RemoveRange(s, 2); }
        // The last argument ending in .xml names the method file and other .xml arguments are
        // dropped; for example, a.xml Misc b.xml gives path b.xml and the single panel Misc.
        string path = rest.LastOrDefault(a => a.EndsWith(".xml", StringComparison.OrdinalIgnoreCase)) ?? "method.xml";
        string[] panels = rest.Where(a => !a.EndsWith(".xml", StringComparison.OrdinalIgnoreCase)).ToArray();
        string[] known = HostForm.PanelTypes().Select(HostForm.PanelName).ToArray();
        // Usage is printed and 1 returned when there is nothing to open (no panels and no existing
        // file) or when a name matches no panel; names are compared case-sensitively.
        if ((panels.Length == 0 && !File.Exists(path)) || panels.Except(known).Any())
        {
            Console.Error.WriteLine(Usage + string.Join(", ", known));
            return 1;
        }
        Application.EnableVisualStyles();
        Application.Run(new HostForm(SystemData.Load(systemFile), panels, path));
        return 0;
    }
}

class HostForm : Form
{
    static readonly Assembly Library = Assembly.Load("CydaTra.UNICORN.HIC.PhaseProperties");
    readonly StandInMethod method;
    readonly string path;
    readonly TabControl tabs = new TabControl { Dock = DockStyle.Fill };

    public static IEnumerable<Type> PanelTypes()
    {
        // A panel is any concrete subclass of PhasePropertyControl with a public parameterless
        // constructor, which AddTab needs to create it through Activator.CreateInstance.
        return Library.GetTypes().Where(t => t.IsSubclassOf(typeof(PhasePropertyControl)) && !t.IsAbstract && t.GetConstructor(Type.EmptyTypes) != null);
    }

    /// <summary>
    /// For example, MiscPropertyControl is listed and typed on the command line as Misc.
    /// </summary>
    public static string PanelName(Type t) { return t.Name.Replace("PropertyControl", ""); }

    public HostForm(SystemData system, string[] panels, string path)
    {
        this.path = path;
        Text = "Phase host - " + Path.GetFileName(path);
        Size = new Size(1000, 800);
        // An existing file brings its own phases and panel types, so the panels given on the
        // command line are then ignored; for a new method Main has already checked each name, so
        // First finds a type.
        bool loaded = File.Exists(path);
        if (loaded) method = StandInMethod.Load(path, system);
        else
        {
            method = new StandInMethod(system);
            foreach (string name in panels)
                method.AddPhase(name).PanelType = PanelTypes().First(t => PanelName(t) == name).FullName;
        }
        foreach (MethodPhase phase in method.Phases) AddTab(phase);
        // Only the panel on the newly selected tab is refreshed from the current method
        // information when the user switches to it.
        tabs.SelectedIndexChanged += (o, e) => EachPanel(p => p.UpdateGUIWithNewMethodInformation(), tabs.SelectedTab);

        var save = new ToolStripMenuItem("&Save", null, (o, e) => Save()) { ShortcutKeys = Keys.Control | Keys.S };
        var columns = new ToolStripMenuItem("&Column changed");
        // Each column type name and the any-column name get an item; each loop pass has its own
        // column variable, so every item's handler passes its own name.
        foreach (string column in system.Columns.Select(c => c.Type.Name).Concat(new[] { system.AnyColumnName }))
            columns.DropDownItems.Add(column, null, (o, e) => ChangeColumn(column));
        var menu = new MenuStrip();
        menu.Items.Add(new ToolStripMenuItem("&File", null, save, new ToolStripMenuItem("E&xit", null, (o, e) => Close())));
        menu.Items.Add(new ToolStripMenuItem("&Host events", null,
            new ToolStripMenuItem("Method &settings changed...", null, (o, e) => EditMethodSettings()),
            // A host converts only a method it opened: offered for a method loaded from its file.
            new ToolStripMenuItem("Method c&onverted", null, (o, e) => RaiseMethodConverted()) { Enabled = loaded },
            columns));
        // The Fill-docked tabs are added before the Top-docked menu: docking is laid out from the
        // end of the collection, so the menu takes its strip first and the tabs fill the rest.
        Controls.Add(tabs);
        Controls.Add(menu);
        MainMenuStrip = menu;
    }

    /// <summary>Creates the phase's panel and binds it as the host does (stored settings or defaults).</summary>
    void AddTab(MethodPhase phase)
    {
        // The tab is added before the panel is built so that a phase whose panel fails still gets
        // a tab, showing the error text, while the full exception goes to standard error.
        var page = new TabPage(phase.BlockName) { AutoScroll = true };
        tabs.TabPages.Add(page);
        try
        {
            // The throwOnError argument makes an unknown type name raise an exception handled
            // below instead of yielding null.
            var panel = (PhasePropertyControl)Activator.CreateInstance(Library.GetType(phase.PanelType, true));
            panel.Title = phase.BlockName;
            method.Bind(panel, phase);
            panel.AutoSize = true; // panels without a designer size grow to hold their controls
            page.Controls.Add(panel);
        }
        catch (Exception ex)
        {
            Console.Error.WriteLine(phase.BlockName + ": " + ex);
            page.Controls.Add(new Label { Text = ex.Message, Dock = DockStyle.Fill });
        }
    }

    /// <summary>Runs an action on the panels (of one tab only when a tab is given).</summary>
    void EachPanel(Action<PhasePropertyControl> action, TabPage only = null)
    {
        // Only direct children of each page are searched, so a tab holding an error label is
        // skipped.
        foreach (TabPage page in tabs.TabPages)
            foreach (PhasePropertyControl panel in page.Controls.OfType<PhasePropertyControl>())
                if (only == null || only == page) action(panel);
    }

    void Save()
    {
        try
        {
            // The file is written before the text is built; if either step throws, the message box
            // reports it and the text is neither printed nor shown.
            method.Save(path);
            string text = method.ToText();
            Console.WriteLine(text);
            ShowText("Saved to " + path, text);
        }
        catch (Exception ex) { MessageBox.Show(this, ex.ToString(), "Save failed"); }
    }

    void ShowText(string title, string text)
    {
        using (var form = new Form { Text = title, Size = new Size(800, 600), StartPosition = FormStartPosition.CenterParent })
        {
            var close = new Button { Text = "Close", Dock = DockStyle.Bottom, DialogResult = DialogResult.Cancel };
            // Splitting on both CRLF and LF shows text with either line ending one line per row.
            form.Controls.Add(new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, WordWrap = false, Dock = DockStyle.Fill, Font = new Font(FontFamily.GenericMonospace, 9), Lines = text.Split(new[] { "\r\n", "\n" }, StringSplitOptions.None) });
            form.Controls.Add(close);
            // The Close button's Cancel result and CancelButton let both the button and Esc close
            // the dialog.
            form.CancelButton = close;
            form.ShowDialog(this);
        }
    }

    /// <summary>Lets the user edit the method settings (base unit, BufferPro, variables, linear
    /// flow), then raises "method settings changed" and refreshes every panel with the new method
    /// information.</summary>
    void EditMethodSettings()
    {
        using (var form = new Form { Text = "Method settings (base unit, BufferPro, variables)", Size = new Size(560, 400), StartPosition = FormStartPosition.CenterParent })
        {
            // DropDownList limits the choice to the three unit names, which Enum.Parse below maps
            // back to RetentionTypeName.
            var unit = new ComboBox { Dock = DockStyle.Top, DropDownStyle = ComboBoxStyle.DropDownList };
            unit.Items.AddRange(new object[] { "CV", "Volume", "Time" });
            unit.SelectedItem = StandInMethod.UnitName(method.BaseRetentionForMainBlock);
            var bufferPro = new CheckBox { Text = "BufferPro", Dock = DockStyle.Top, Checked = method.BufferProStatus };
            var grid = new DataGridView { Dock = DockStyle.Fill, AllowUserToAddRows = false, RowHeadersVisible = false, AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill };
            grid.Columns.Add("Name", "Variable");
            grid.Columns[0].ReadOnly = true;
            grid.Columns.Add("Value", "Value");
            grid.Columns.Add(new DataGridViewCheckBoxColumn { Name = "Linear", HeaderText = "Linear flow" });
            // Only the method settings block's own variables are listed; the list is kept so that
            // a row's index finds its variable after the dialog closes.
            List<MethodVariable> variables = method.Variables.Where(v => v.Owner == method.MethodSettingsBlockName).ToList();
            foreach (MethodVariable v in variables) grid.Rows.Add(v.Name, v.Text, v.LinearFlow);
            var ok = new Button { Text = "OK", Dock = DockStyle.Bottom, DialogResult = DialogResult.OK };
            // Docking is laid out from the end of this array: OK goes to the bottom, the unit list
            // to the top, BufferPro below it, and the grid fills what remains.
            form.Controls.AddRange(new Control[] { grid, bufferPro, unit, ok });
            form.AcceptButton = ok;
            // Cancelling returns before anything is changed or raised.
            if (form.ShowDialog(this) != DialogResult.OK) return;
            // EndEdit commits a cell still being edited, so a value typed without leaving the cell
            // is read.
            grid.EndEdit();
            method.BaseRetentionForMainBlock = (RetentionTypeName)Enum.Parse(typeof(RetentionTypeName), (string)unit.SelectedItem);
            method.BufferProStatus = bufferPro.Checked;
            foreach (DataGridViewRow row in grid.Rows)
            {
                MethodVariable v = variables[row.Index];
                string text = Convert.ToString(row.Cells[1].Value) ?? "";
                bool linear = (bool)row.Cells[2].Value;
                // A row whose text and flow mode are both unchanged leaves its variable untouched.
                if (text == v.Text && linear == v.LinearFlow) continue;
                float number;
                // A float variable given a number is stored volumetric, typed text in linear mode
                // being converted with GetFlowFromLinearFlow; any other variable, or text that
                // isn't a number, is stored as text for both value and text.
                if (v.Value is float && float.TryParse(text, NumberStyles.Float, CultureInfo.CurrentCulture, out number))
                {
                    // A number is shown in the variable's flow mode; the value is kept volumetric.
                    if (text == v.Text) number = linear ? method.GetLinearFlow((float)v.Value) : (float)v.Value;
                    // When only the mode changed, the stored value is first re-expressed in the
                    // new mode: ticking Linear turns it into its linear flow, which becomes the
                    // text and is converted back for storage, while unticking shows the stored
                    // value itself.
                    method.SetVariable(v.Name, linear ? method.GetFlowFromLinearFlow(number) : number, number.ToString(CultureInfo.CurrentCulture));
                }
                else method.SetVariable(v.Name, text, text);
                // The new mode is kept so the next edit compares against it.
                v.LinearFlow = linear;
            }
        }
        // This runs after the dialog is disposed, on every OK even when no row changed; panels are
        // refreshed after the event so they read the updated method.
        method.RaiseMethodChanged();
        EachPanel(p => p.UpdateGUIWithNewMethodInformation());
    }

    /// <summary>Raises "method converted" (the method now runs on this host's system) and shows
    /// the change lists the phases wrote.</summary>
    void RaiseMethodConverted()
    {
        // Counting first lets only the lines added by this conversion be shown: with 3 lines from
        // an earlier conversion and 2 new ones, Skip(3) leaves the 2 new.
        int before = method.ConvertChanges.Count;
        method.RaiseMethodConverted();
        string changes = string.Join(Environment.NewLine, method.ConvertChanges.Skip(before));
        Console.WriteLine("Conversion changes:" + Environment.NewLine + changes);
        ShowText("Method converted", changes.Length > 0 ? changes : "(no changes)");
    }

    void ChangeColumn(string column)
    {
        // The column is set before the event is raised, so handlers and the refreshed panels see
        // the new column.
        method.SetColumn(column);
        method.RaiseColumnListChanged();
        EachPanel(p => p.UpdateGUIWithNewMethodInformation());
    }
}
