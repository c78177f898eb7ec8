using System.IO;
using System.Windows.Forms;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.API.StandIn;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using Xunit;

// The panel tests show forms and dialogs, found through Application.OpenForms, on one X display:
// test classes run in parallel would take or close each other's dialogs. They run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

/// <summary>Host steps the panel tests share: a method on the stand-in, a panel bound to a phase
/// of it, a save to file and a load back.</summary>
static class HostFixture
{
    /// <summary>A new method on the stand-in system of its data file (StandInSystem.xml).</summary>
    public static StandInMethod NewMethod() { return new StandInMethod(SystemData.Load()); }

    /// <summary>Binds a new panel to the phase as the host does (defaults when the phase has no settings).</summary>
    public static T Bind<T>(StandInMethod method, MethodPhase phase) where T : PhasePropertyControl, new()
    {
        var panel = new T();
        method.Bind(panel, phase);
        return panel;
    }

    /// <summary>Saves the method (every bound panel first) to a file and loads it back.</summary>
    public static StandInMethod SaveAndLoad(StandInMethod method)
    {
        string path = Path.GetTempFileName();
        try
        {
            method.Save(path);
            return StandInMethod.Load(path, method.System);
        }
        finally { File.Delete(path); }
    }

    public static T Find<T>(Control panel, string name) where T : Control { return (T)panel.Controls.Find(name, true)[0]; }

    public static MimeraFloatInputBox Box(Control panel, string name) { return Find<MimeraFloatInputBox>(panel, name); }
}
