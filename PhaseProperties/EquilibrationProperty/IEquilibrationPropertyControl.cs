using System;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.EquilibrationProperty
{
    /// <summary>
    /// What the equilibration handler calls on its panel; the export comes from IPhase.
    /// </summary>
    public interface IEquilibrationPropertyControl : IPhase, IDisposable
    {
        void UpdateAfterConversion();
    }
}
