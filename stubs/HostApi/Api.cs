// Stand-in for the host method editor's API (the real one can't be had): only the members the
// phase-property library calls, written from its callers.
namespace CydaTra.UNICORN.API
{
    /// <summary>Retention (length) unit of a block. The code spells each unit several ways; the
    /// spellings of one unit share one value so that comparisons between them work.</summary>
    public enum RetentionTypeName
    {
        CV = 0, ColumnVolumes = CV, Column = CV, COLUMN = CV,
        Volume = 1, VolumeBasedRetention = Volume,
        Time = 2, Flow = Time, MinORCV = Time,
        CH = 3,
    }

    /// <summary>Chromatography technique of a column type.</summary>
    public enum TechniqueName { other, affinity, bufferExchange, desalting, hydrophobicInteraction, ionExchange, reversedPhase, size }

    /// <summary>Thrown when a phase is given settings it can't use.</summary>
    public class APIArgumentException : System.Exception
    {
        public APIArgumentException() : base("The phase settings could not be used.") { }
    }
}

// Namespaces the library imports without using anything from them.
namespace CydaTra.UNICORN.API.Utilities { internal static class NamespaceMarker { } }
namespace CydaTra.UNICORN.API.Util { internal static class NamespaceMarker { } }
namespace CydaTra.UNICORN.API.Diagnostics { internal static class NamespaceMarker { } }
namespace CydaTra.UNICORN.API.Domain { internal static class NamespaceMarker { } }
namespace CydaTra.UNICORN.API.Methods { internal static class NamespaceMarker { } }
namespace CydaTra.UNICORN.API.MethodData { internal static class NamespaceMarker { } }
namespace CydaTra.UNICORN.API.Nodes { internal static class NamespaceMarker { } }
namespace CydaTra.UNICORN.API.Nodes.Parameters { internal static class NamespaceMarker { } }
namespace CydaTra.UNICORN.API.PhaseAPI.ValidationAPI { internal static class NamespaceMarker { } }
namespace CydaTra.UNICORN.UCCHelpFile.Wrapper { internal static class NamespaceMarker { } }
namespace PELMEVEL.Common.Xml { internal static class NamespaceMarker { } }
