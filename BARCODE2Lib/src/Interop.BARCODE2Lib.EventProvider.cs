/*
 * Bridges COM connection-point events to a .NET Error event. The constructor keeps the container,
 * the first add looks up the connection point, and each add advises a new sink helper that holds
 * the delegate and its cookie. Remove unadvises the first helper whose delegate equals the one
 * given. Removing the last helper, Dispose or the finalizer releases the connection point, so a
 * later add starts over. Every change to this state happens under a lock on the instance.
 */
namespace BARCODE2Lib;

using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;

#pragma warning disable CS1591

/// <summary>Connection-point provider for _IBarcodeCtrlEvents.</summary>
internal sealed partial class _IBarcodeCtrlEvents_EventProvider : _IBarcodeCtrlEvents_Event, IDisposable
{
    IConnectionPointContainer m_ConnectionPointContainer;
    ArrayList m_aEventSinkHelpers;
    IConnectionPoint m_ConnectionPoint;

    public _IBarcodeCtrlEvents_EventProvider(Object RCWObj)
    {
        // The cast throws InvalidCastException if the object does not implement
        // IConnectionPointContainer.
        m_ConnectionPointContainer = ((IConnectionPointContainer)RCWObj);
    }

    public event _IBarcodeCtrlEvents_ErrorEventHandler Error
    {
    add
    {
        Monitor.Enter(this);
        try
        {
            // The lookup is lazy: after the last remove or Dispose the point is null again, so the
            // next add repeats it.
            if (m_ConnectionPoint == null) Init();
            _IBarcodeCtrlEvents_SinkHelper item = new _IBarcodeCtrlEvents_SinkHelper();
            int cookieVal = 0;
            m_ConnectionPoint.Advise((Object)item, out cookieVal);
            // The cookie is kept so that remove can Unadvise exactly this sink.
            item.m_dwCookie = cookieVal;
            item.m_ErrorDelegate = value;
            m_aEventSinkHelpers.Add((Object)item);
        }
        finally
        {
            Monitor.Exit(this);
        }
    }

    remove
    {
        Monitor.Enter(this);
        try
        {
            if (m_aEventSinkHelpers == null) return;
            for (int index = 0; index < m_aEventSinkHelpers.Count; index++)
            {
                _IBarcodeCtrlEvents_SinkHelper item = (_IBarcodeCtrlEvents_SinkHelper)m_aEventSinkHelpers[index];
                // This matches by delegate equality, so adding the same handler twice makes two
                // sinks, and one remove drops only the first.
                if (item.m_ErrorDelegate != null && item.m_ErrorDelegate.Equals(value))
                {
                    m_aEventSinkHelpers.RemoveAt(index);
                    m_ConnectionPoint.Unadvise(item.m_dwCookie);
                    if (m_aEventSinkHelpers.Count == 0)
                    {
                        // Emptying the list releases the connection point, so Init runs again on
                        // the next add.
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
        }
        finally
        {
            Monitor.Exit(this);
        }
    }
    }

    private void Init()
    {
        IConnectionPoint connectionPoint = null;
        // This fixed interface id is handed to FindConnectionPoint, and any exception from that
        // call propagates out of add.
        Guid guid = new Guid(new byte[16] { 74, 101, 87, 85, 221, 236, 185, 72, 169, 22, 39, 174, 88, 71, 18, 181 });
        m_ConnectionPointContainer.FindConnectionPoint(ref guid, out connectionPoint);
        m_ConnectionPoint = (IConnectionPoint)connectionPoint;
        m_aEventSinkHelpers = new ArrayList();
    }

    public void Dispose()
    {
        ReleaseSinks();
        GC.SuppressFinalize(this);
    }

    ~_IBarcodeCtrlEvents_EventProvider() => ReleaseSinks();

    // What the finalizer and Dispose share: every sink is unadvised and the connection point let go.
    private void ReleaseSinks()
    {
        Monitor.Enter(this);
        try
        {
            if (m_ConnectionPoint == null) return;
            // Exceptions in this block are swallowed below, so the finalizer cannot throw, but a
            // throwing call leaves the steps after it undone.
            foreach (_IBarcodeCtrlEvents_SinkHelper item in m_aEventSinkHelpers) m_ConnectionPoint.Unadvise(item.m_dwCookie);
            Marshal.ReleaseComObject(m_ConnectionPoint);
            m_ConnectionPoint = null;
            m_aEventSinkHelpers = null;
        }
        catch (Exception) { }
        finally
        {
            Monitor.Exit(this);
        }
    }
}
