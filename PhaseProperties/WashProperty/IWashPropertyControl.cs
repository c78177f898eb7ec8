/*
 * Adds two update methods to the IPhase and IDisposable contracts.
 */
using System;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.WashProperty
{
    public interface IWashPropertyControl : IPhase, IDisposable
    {
        void UpdateAfterConversion();
        /// <summary>
        /// The argument is optional and defaults to an empty string.
        /// </summary>
        void UpdateFromPhaseDataExchangeItems(string phaseDataItem = "");
    }
}
