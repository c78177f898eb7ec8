/*
 * Holds a serializable gradient segment (type, percent B, length) and the elution control
 * interface, which extends the phase API's IPhase and IDisposable.
 */
using System;

namespace CydaTra.UNICORN.HIC.PhaseProperties.ElutionProperty
{
    [Serializable]
    internal struct GradientSegment
    {
        public string type;
        public float percB;
        public float length;
    }

    public interface IElutionPropertyControl : API.PhaseAPI.IPhase, IDisposable
    {
        void UpdateAfterConversion();
        void UpdateFromPhaseDataExchangeItems(string phaseDataItem = "");
    }
}
