/*
 * Holds the settings of one column maintenance step, which the handler reads when it builds the
 * blocks for that step.
 */
using System;

namespace CydaTra.UNICORN.HIC.PhaseProperties.CIPColumnProperty
{
    /// <summary>
    /// CIPColumnStep
    /// </summary>
    [Serializable()]
    internal class CIPColumnStep : System.ICloneable
    {
        #region public members

        #region Public fields
        public float flowRate;
        public string flowDirection;
        public float volume;
        public string inletA;
        public string inletB;
        public float percB;
        public bool gradient;
        public bool fillSystem;
        public float pause;
        public string outlet;
        public string comment;
        #endregion Public fields

        #region Public constructors
        public CIPColumnStep()
        {
            Init();
        }
        #endregion Public constructors

        #region Public methods
        /// <summary>
        /// New steps default to a step gradient with flow rate 1, volume 1, fill system on, no
        /// pause, 0 %B and empty texts.
        /// </summary>
        private void Init()
        {
            fillSystem = true;
            flowDirection = string.Copy(string.Empty);
            flowRate = 1;
            gradient = false;
            inletA = string.Copy(string.Empty);
            inletB = string.Copy(string.Empty);
            pause = 0;
            percB = 0;
            volume = 1;
            outlet = string.Copy(string.Empty);
            comment = string.Copy(string.Empty);

        }
        /// <summary>
        /// The copy is shallow, but every field is a value type or an immutable string, so changing
        /// the copy does not affect the original.
        /// </summary>
        public object Clone()
        {
            return this.MemberwiseClone();
        }
        #endregion Public methods

        #endregion
    }
}
