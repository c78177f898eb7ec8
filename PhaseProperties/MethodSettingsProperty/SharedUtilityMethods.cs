using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// Helpers shared by the phase panels.
    /// </summary>
    public static class SharedUtilityMethods
    {
        /// <summary>
        /// Whether the system is the small one: its system flow goes no higher than 30, the limit
        /// the panels use to choose small-system volumes.
        /// </summary>
        public static bool IsAvant25(IUNICORNPhaseAPI phaseAPI)
        {
            float minFlow, maxFlow;
            int decimals;
            phaseAPI.GetParameterRange("System flow", "Flow rate", out minFlow, out maxFlow, out decimals);
            return maxFlow < 30;
        }
    }
}
