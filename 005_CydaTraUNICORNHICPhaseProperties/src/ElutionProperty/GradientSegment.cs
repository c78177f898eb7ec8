/*
 * Plain serializable value holding one gradient step's type, length and percB.
 */
using System;

namespace CydaTra.UNICORN.HIC.PhaseProperties.ElutionProperty
{
    [Serializable]
    internal struct GradientSegment
    {
        public string type;
        public float length;
        public float percB;
    }
}
