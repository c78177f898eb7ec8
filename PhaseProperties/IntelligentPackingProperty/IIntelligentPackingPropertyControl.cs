using System;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.IntelligentPackingProperty
{
    /// <summary>
    /// What the intelligent packing handler calls on its panel.
    /// </summary>
    public interface IIntelligentPackingPropertyControl : IPhase, IDisposable
    {
        void UpdateWhenMethodColumnChanged();
    }
}
