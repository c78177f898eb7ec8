/*
 * Declares a sample application control contract that adds three members to IPhase and is also
 * IDisposable.
 */
using CydaTra.UNICORN.API.PhaseAPI;
using System;


namespace CydaTra.UNICORN.HIC.PhaseProperties.SampleApplicationProperty
{
	public interface ISampleApplicationPropertyControl : IPhase, IDisposable
	{		
		void UpdateAfterConversion();

		string GetLoopPositionAsString(int index);

		/// <summary>
		/// Callers may omit the argument, which then passes an empty string.
		/// </summary>
		void UpdateFromPhaseDataExchangeItems(string phaseDataItem = "");
	}
}
