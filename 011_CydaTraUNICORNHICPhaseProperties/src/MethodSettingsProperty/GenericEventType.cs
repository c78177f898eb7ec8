/*
 * Lists the kinds of generic event; None is first, so it is the enum's default value.
 */
namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    public enum GenericEventType
    {
        None,
        ColumnTypeListChanged,
        BufferProRecipeListChanged,
        PhaseValueDictionaryChanged
    }
}
