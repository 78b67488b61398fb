/*
 * Defines the COM view of a directory-selection control and the wiring for its events. The
 * interface exposes two path properties by dispatch ID. The event provider stores a COM object
 * cast to a connection point container. Init then finds the event connection point and starts an
 * empty helper list. The constructor only stores the container, so Init must run before either
 * field is used.
 */
namespace SelectDirCtrl
{
  using System;
  using System.Runtime.InteropServices;

  [ComImport, TypeLibType(((System.Int16)(4304))), Guid("9F4D4757-7FF6-4392-8A4E-F6BE69E276B0")]
  public interface _SelectDir
  {
    void _VtblGap7_482();

    [DispId(1745027073)]
    object Path { get; set; }

    [DispId(1745027072)]
    string GetStringPath { get; set; }
  }

  [ClassInterface(ClassInterfaceType.None)]
  internal sealed class __SelectDir_SinkHelper : __SelectDir
  {
    /// <summary>
    /// Set to zero on construction.
    /// </summary>
    public int m_dwCookie;
    internal __SelectDir_SinkHelper()
    {
      m_dwCookie = 0;
    }
  }

  internal sealed partial class __SelectDir_EventProvider : __SelectDir_Event, System.IDisposable
  {
    private System.Runtime.InteropServices.UCOMIConnectionPointContainer m_ConnectionPointContainer;
    private System.Collections.ArrayList m_aEventSinkHelpers;
    private System.Runtime.InteropServices.UCOMIConnectionPoint m_ConnectionPoint;
    private void Init()
    {
      System.Runtime.InteropServices.UCOMIConnectionPoint connectionPoint = null;
      // Interface ID of the events whose connection point Init asks the container for.
      System.Guid eventsIid = new System.Guid(new byte[] { 62, 28, 70, 76, 244, 252, 226, 76, 187, 123, 192, 118, 109, 149, 56, 111 });
      m_ConnectionPointContainer.FindConnectionPoint(ref eventsIid, out connectionPoint);
      m_ConnectionPoint = connectionPoint;
      m_aEventSinkHelpers = new System.Collections.ArrayList();
    }
    public __SelectDir_EventProvider(object container)
    {
      m_ConnectionPointContainer = (System.Runtime.InteropServices.UCOMIConnectionPointContainer)container;
    }
    public void Dispose()
    {
      // Runs the finalizer logic now, then stops the garbage collector from running it a second
      // time.
      Finalize();
      System.GC.SuppressFinalize(this);
    }
  }
}
