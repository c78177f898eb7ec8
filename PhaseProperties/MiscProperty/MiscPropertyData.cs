using System;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MiscProperty
{
    /// <summary>
    /// Defines the window control's data.
    /// </summary>
    [Serializable]
    internal class MiscPropertyData : PhasePropertyControlSettings
    {
        /// <summary>
        /// Serializable settings for the misc phase window. The handler reads these flags and
        /// values to decide which steps to import.
        /// </summary>
        private bool mMessage;
        private bool mPauseAfterMessage;
        private bool mNewChromatogram;
        private bool mSetMark;
        private bool mTimer;

        /// <summary>
        /// Texts start as empty strings rather than null, so the Trim calls in the handler do not
        /// throw on a freshly created instance.
        /// </summary>
        private string mMessageText;
        private string mNewChromatogramText;
        private string mSetMarkText;

        /// <summary>
        /// Time and volume have no unit or range rules in this class, and any float is stored as
        /// given.
        /// </summary>
        private float mTimerPauseTime;
        private float mDelayVolumeVolume;
        private bool mDelayVolume;

        /// <summary>
        /// Creates a MiscPropertyData.
        /// </summary>
        public MiscPropertyData()
        {
            mMessage = false;
            mPauseAfterMessage = false;
            mNewChromatogram = false;
            mSetMark = false;
            mTimer = false;
            // String.Copy of an empty string gives a new empty instance. Only its emptiness
            // matters to the handler.
            mMessageText = String.Copy("");
            mNewChromatogramText  = String.Copy("");
            mSetMarkText = String.Copy("");
            mTimerPauseTime  = 0.0f;
            mDelayVolumeVolume = 0.0f;
            mDelayVolume = false;
        }

        #region Properties
        /// <summary>
        /// Get/set the value for messages to be displayed.
        /// </summary>
        public bool Message
        {
            get { return mMessage; }
            set { mMessage = value; }
        }

        /// <summary>
        /// Get/set the value for pause after message.
        /// </summary>
        public bool PauseAfterMessage
        {
            // This flag has effect only when Message is also true, and the handler ignores it
            // otherwise.
            get { return mPauseAfterMessage; }
            set { mPauseAfterMessage = value; }
        }

        /// <summary>
        /// Get/set the value for creating new chromatogram.
        /// </summary>
        public bool NewChromatogram
        {
            get { return mNewChromatogram; }
            set { mNewChromatogram = value; }
        }

        /// <summary>
        /// Get/set the value for setting a mark.
        /// </summary>
        public bool SetMark
        {
            get { return mSetMark; }
            set { mSetMark = value; }
        }

        /// <summary>
        /// Get/set the value whether a timer should be displayed.
        /// </summary>
        public bool Timer
        {
            get { return mTimer; }
            set { mTimer = value; }
        }

        /// <summary>
        /// Get/set the message that should be displayed.
        /// </summary>
        public string MessageText
        {
            // The setter accepts null, which would make the handler's Trim call throw.
            get { return mMessageText; }
            set { mMessageText = value; }
        }


        /// <summary>
        /// Get/set the name of the new chromatogram.
        /// </summary>
        public string NewChromatogramText
        {
            get { return mNewChromatogramText; }
            set { mNewChromatogramText = value; }
        }

        /// <summary>
        /// Get/set the mark name for the new log mark.
        /// </summary>
        public string SetMarkText
        {
            get { return mSetMarkText; }
            set { mSetMarkText = value; }
        }

        /// <summary>
        /// Get/set the time the method should wait.
        /// </summary>
        public float TimerPauseTime
        {
            // The value is stored unchecked and copied into the timer variable when Timer is set.
            get { return mTimerPauseTime; }
            set { mTimerPauseTime = value; }
        }

        /// <summary>
        /// Get/set the delay volume of the method.
        /// </summary>
        public float DelayVolumeVolume
        {
            // Used only when DelayVolume is true.
            get { return mDelayVolumeVolume; }
            set { mDelayVolumeVolume = value; }
        }

        /// <summary>
        /// Get/set the value for creating the delay volume.
        /// </summary>
        public bool DelayVolume
        {
            get { return mDelayVolume; }
            set { mDelayVolume = value; }
        }

        #endregion    // Properties
    }
}
