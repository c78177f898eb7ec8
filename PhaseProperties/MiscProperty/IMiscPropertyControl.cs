using System;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MiscProperty
{
    /// <summary>
    /// The misc panel as its handler sees it; the handler calls nothing beyond IPhase.
    /// </summary>
    public interface IMiscPropertyControl : IPhase, IDisposable
    {
    }
}
