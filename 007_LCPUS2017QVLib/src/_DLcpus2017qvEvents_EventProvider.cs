using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Collections; 

namespace LCPUS2017QVLib
{
    // The class _DLcpus2017qvEvents_EventProvider implements the .NET interface 
    // LCPUS2017QVLib._DLcpus2017qvEvents_Event and handles the event 
    // registration and deregistration. 
    // When the caller advises the connection point with a sink object, 
    // the method LCPUS2017QVLib._DLcpus2017qvEvents_Event.add_CurrentStatus will 
    // be called. Similarly, when the sink is unadvised, the method 
    // LCPUS2017QVLib._DLcpus2017qvEvents_Event.remove_CurrentStatus will be 
    // called.
    internal sealed partial class _DLcpus2017qvEvents_EventProvider : LCPUS2017QVLib._DLcpus2017qvEvents_Event, IDisposable
    {
        // Reference to IConnectionPointContainer interface on the object
        // that supports the connection points. This interface is acquired
        // in the constructor.
        private IConnectionPointContainer m_ConnectionPointContainer;


        // Represents the connection point that the object exposes. 
        // In this case, the connection point is based on the event 
        // interface that the object supports. 
        private IConnectionPoint m_ConnectionPoint; // Initialized in Init


        // Any number of external clients can register for events,
        // and a given client can register any number of times. 
        // Because the call to Unadvise requires a cookie, the wrapper
        // keeps the registered sink helpers together with their cookies. 
        private ArrayList m_aEventSinkHelpers;


        // Helper method that initializes the event information.
        private void Init()
        {
            IConnectionPoint tmpConnectionPoint = null;
            Guid EventsGuid = new
System.Guid(new byte[] { 188,59,201,42,44,138,218,76,176,211,230,30,112,161,230,202 });

            // If the source exposes no connection point for this interface, this throws and both
            // members stay unset.
            m_ConnectionPointContainer.FindConnectionPoint(ref EventsGuid,
out tmpConnectionPoint);

            // Assign local member variables after the new objects have been
            // created successfully. Otherwise exceptions may cause the state
            // to be invalid. 
            m_ConnectionPoint = tmpConnectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }


        #region _DLcpus2017qvEvents_Event Members

        public void add_CurrentStatus(LCPUS2017QVLib._DLcpus2017qvEvents_CurrentStatusEventHandler value)
        {
            // Add and remove lock the same object, so the list and the connection point always
            // change together.
            lock (this)
            {
                // The connection point is looked up lazily on first add and again after the last
                // listener has left.
                if (m_ConnectionPoint == null)
                    Init();

                _DLcpus2017qvEvents_SinkHelper sinkHelper = new _DLcpus2017qvEvents_SinkHelper();

                int cookie = 0;

                // Advise runs before the helper is stored, so if it throws, nothing is added to
                // the list.
                m_ConnectionPoint.Advise(sinkHelper, out cookie);

                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_CurrentStatusDelegate = value;
                m_aEventSinkHelpers.Add(sinkHelper);

            }
        }

public void remove_CurrentStatus(LCPUS2017QVLib._DLcpus2017qvEvents_CurrentStatusEventHandler value)
        {
            lock (this)
            {
                // The list is null before the first add and after the last remove, so removing
                // then does nothing.
                if (m_aEventSinkHelpers == null)
                    return;

                int count = m_aEventSinkHelpers.Count;

                for (int index = 0; index < count; index++)
                {
                    _DLcpus2017qvEvents_SinkHelper sinkHelper = (_DLcpus2017qvEvents_SinkHelper)m_aEventSinkHelpers[index];

                    // Only the first helper whose delegate equals value is removed, so a handler
                    // added twice needs two removes. A value that matches nothing leaves
                    // everything unchanged.
                    if (sinkHelper.m_CurrentStatusDelegate != null && sinkHelper.m_CurrentStatusDelegate.Equals(value))
                    {
                        m_aEventSinkHelpers.RemoveAt(index);
                        m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);

                        // count was read before RemoveAt, so count <= 1 means the helper just
                        // removed was the last one. Dropping the connection point and the list
                        // then makes the next add run Init again.
                        if (count <= 1)
                        {
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }

                        break;

                    }
                }
            }
        }

        #endregion

        public _DLcpus2017qvEvents_EventProvider(Object pUnkSource) // Constructor
        {
            m_ConnectionPointContainer = (IConnectionPointContainer)pUnkSource;
        }

        public void Dispose()
        {
            this.Finalize();
            GC.SuppressFinalize(this);
        }
    }
}
