using CydaTra.UNICORN.API.PhaseAPI;
using System;

namespace CydaTra.UNICORN.HIC.PhaseProperties.ManualLoopFillProperty
{
	/// <summary>
	/// Settings class for the Manual Loop Fill Instruction
	/// It stores the values that has been selected by the user. 
	/// </summary>
	[Serializable()]
	internal class ManualLoopFillPropertyData : PhasePropertyControlSettings
	{
		private string mNbrOfLoops;
		private bool mPartialLoopFill;
		private string mWashInlet;
		private float mLoopWashVolume;

		/// <summary>
		/// With these defaults the phase builds one loop with partial fill, an empty wash inlet and
		/// a wash volume of 5.
		/// </summary>
		public ManualLoopFillPropertyData() : base()
		{
			// Default values
			mNbrOfLoops = "1";
			mPartialLoopFill = true;
			mWashInlet = string.Copy(string.Empty);
			mLoopWashVolume = 5f;
		}

		/// <summary>
		/// Kept as a string because DefineMethodPhase compares it against the literals "1" to "5".
		/// </summary>
		public string NbrOfLoops
		{
			get => mNbrOfLoops;
			set => mNbrOfLoops = value;
		}

		public bool PartialLoopFill
		{
			get => mPartialLoopFill;
			set => mPartialLoopFill = value;
		}

		public string WashInlet
		{
			get => mWashInlet;
			set => mWashInlet = value;
		}

		public float LoopWashVolume
		{
			get => mLoopWashVolume;
			set => mLoopWashVolume = value;
		}
	}
}
