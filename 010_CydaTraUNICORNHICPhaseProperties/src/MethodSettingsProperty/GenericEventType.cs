/*
 * Enum values name event kinds: None, plus three kinds of list or dictionary change.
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
