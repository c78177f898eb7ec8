using System;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.ColumnPerformanceTestProperty
{
    /// <summary>
    /// What the column performance test handler calls on its panel.
    /// </summary>
    public interface IColumnPerformanceTestPropertyControl : IPhase, IDisposable
    {
        void UpdateAfterConversion();
    }
}
