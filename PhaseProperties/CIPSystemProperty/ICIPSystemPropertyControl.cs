using System;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.CIPSystemProperty
{
    /// <summary>
    /// What the CIP system handler calls on its panel.
    /// </summary>
    public interface ICIPSystemPropertyControl : IPhase, IDisposable
    {
        void UpdateAfterConversion();
    }
}
