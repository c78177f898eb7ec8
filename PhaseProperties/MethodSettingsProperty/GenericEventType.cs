namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    public enum GenericEventType
    {
        /// <summary>
        /// Default value, meaning no general change has been raised.
        /// </summary>
        None,
        ColumnTypeListChanged,
        BufferProRecipeListChanged,
        PhaseValueDictionaryChanged,
        /// <summary>
        /// A phase has published an exchange item to the others; the event data is a
        /// StringCollection {source phase block name, item}.
        /// </summary>
        PhaseDataExchangeUpdated,
    }
}
