using System;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.CIPColumnProperty
{
    /// <summary>
    /// What the CIP column handler calls on its panel.
    /// </summary>
    public interface ICIPColumnPropertyControl : IPhase, IDisposable
    {
        void UpdateAfterConversion();
    }
}
