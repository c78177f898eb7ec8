using System;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.ManualLoopFillProperty
{
    /// <summary>
    /// The manual loop fill panel as its handler sees it; the handler calls nothing beyond IPhase.
    /// </summary>
    public interface IManualLoopFillPropertyControl : IPhase, IDisposable
    {
    }
}
