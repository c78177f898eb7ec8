namespace CydaTra.UNICORN.HIC.PhaseProperties.SampleApplicationProperty
{
    /// <summary>
    /// Instruction files of the sample application phase, named as the method editor knows them;
    /// the panel passes their names (ToString) as the block group of a variable.
    /// </summary>
    public enum PhaseBlocks
    {
        SampleApplicationBlocks,
        FractionationBlocksForSampleApplicationFrac1,
    }
}
