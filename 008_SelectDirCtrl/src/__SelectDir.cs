namespace SelectDirCtrl
{
  using System;
  using System.Runtime.InteropServices;

  /// <summary>
  /// Event interface of the directory picker; it declares no events. Its IID is the one the event
  /// provider looks up.
  /// </summary>
  [ComImport, Guid("4C461C3E-FCF4-4CE2-BB7B-C0766D95386F"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface __SelectDir
  {
  }

  [ComVisible(false)]
  [ComEventInterface(typeof(__SelectDir), typeof(__SelectDir_EventProvider))]
  public interface __SelectDir_Event
  {
  }

  internal sealed partial class __SelectDir_EventProvider
  {
    /// <summary>
    /// Unadvises every sink still connected and releases the connection point; Dispose calls it.
    /// </summary>
    private void Finalize()
    {
      lock (this)
      {
        if (m_ConnectionPoint == null)
          return;
        foreach (__SelectDir_SinkHelper sink in m_aEventSinkHelpers)
          m_ConnectionPoint.Unadvise(sink.m_dwCookie);
        Marshal.ReleaseComObject(m_ConnectionPoint);
        m_ConnectionPoint = null;
      }
    }
  }
}
