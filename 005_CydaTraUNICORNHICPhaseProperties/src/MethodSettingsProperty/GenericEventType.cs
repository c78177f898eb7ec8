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
    }
}
