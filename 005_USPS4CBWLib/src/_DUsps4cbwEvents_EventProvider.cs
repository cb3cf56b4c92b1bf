/*
 * Links handlers to a COM object's outgoing event interface through COM connection points: the
 * constructor stores the container, Init finds the event connection point and starts an empty sink
 * list, and Dispose runs finalization early.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Runtime.InteropServices.ComTypes;

namespace USPS4CBWLib
{
	// Provider class for _DUsps4cbwEvents outgoing interface
	internal sealed partial class _DUsps4cbwEvents_EventProvider
		: _DUsps4cbwEvents_Event, IDisposable
	{
		#region Private Data Memebers

		private IConnectionPointContainer m_ConnectionPointContainer;
		private ArrayList m_aEventSinkHelpers;
		private IConnectionPoint m_ConnectionPoint;

		#endregion

		#region Constructor

		public _DUsps4cbwEvents_EventProvider(Object pContainer)
		{
			// The cast throws InvalidCastException if the object does not implement
			// IConnectionPointContainer.
			this.m_ConnectionPointContainer = (IConnectionPointContainer)pContainer;
		}

		#endregion

		#region Private Methods

		private void Init()
		{
			IConnectionPoint pCP;
			Guid tmpGuid = new Guid(new byte[] { 0x30, 0x9A, 0xB6, 0x26, 0xA7, 0xEE, 0xD2, 0x4D, 0xB9, 0x39, 0x2C, 0x31, 0xF1, 0xEA, 0x79, 0xB0 } /* {26B69A30-EEA7-4DD2-B939-2C31F1EA79B0} */);
			m_ConnectionPointContainer.FindConnectionPoint(ref tmpGuid, out pCP);

			m_ConnectionPoint = (IConnectionPoint)pCP;
			m_aEventSinkHelpers = new ArrayList();
		}

		#endregion

		#region IDisposable Members

		public void Dispose()
		{
			Finalize();
			// Keeps the garbage collector from running Finalize a second time.
			GC.SuppressFinalize(this);
		}

		#endregion
	}
}
