/*
 * Declares the COM interop surface for a scanner control: TwainClass exposes the dispatch methods
 * of _DTwain, and _DTwainEvents is its outgoing event interface. The event source calls Scan or
 * ScanDone on a _DTwainEvents_SinkHelper, which passes the three values to whichever .NET delegate
 * is attached.
 */
namespace TwainLib {

  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  /// <summary>
  /// Receives calls made through _DTwainEvents and forwards them to the matching delegate field; an
  /// event with no attached delegate is dropped.
  /// </summary>
  [ClassInterface(ClassInterfaceType.None)]
  [TypeLibType(TypeLibTypeFlags.FHidden)]
  public sealed class _DTwainEvents_SinkHelper : _DTwainEvents {
    public _DTwainEvents_ScanEventHandler m_ScanDelegate;
    public _DTwainEvents_ScanDoneEventHandler m_ScanDoneDelegate;
    public int m_dwCookie;
    /// <summary>
    /// Arguments pass through unchanged, so the delegate sees exactly the event type, status and
    /// handle values the source sent.
    /// </summary>
    public void Scan(short a, short b, int c) {
      if (m_ScanDelegate != null) {
        m_ScanDelegate(a, b, c);
        return;
      }
    }

    public void ScanDone(short a, short b, int c) {
      if (m_ScanDoneDelegate != null) {
        m_ScanDoneDelegate(a, b, c);
        return;
      }
    }

    /// <summary>
    /// Internal, so only this assembly can create sinks; each one starts with no delegates and a
    /// zero cookie.
    /// </summary>
    internal _DTwainEvents_SinkHelper() {
      m_dwCookie = 0;
      m_ScanDelegate = null;
      m_ScanDoneDelegate = null;
    }
  }

  /// <summary>
  /// ComSourceInterfaces takes a null-separated list; here it names the single event interface.
  /// </summary>
  [ComImport]
  [Guid("8DB44BC0-2B38-11CF-9B59-00006E44AAB2")]
  [TypeLibType((short)38)]
  [ClassInterface((short)0)]
  [ComSourceInterfaces("TwainLib._DTwainEvents\0\0")]
  public class TwainClass: _DTwain, Twain, _DTwainEvents_Event {
    // Methods:
    [DispId(18)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void SelectScanner();

    [DispId(20)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void Scan([In]bool bShowUI);

    /// <summary>
    /// -552 is the standard automation dispatch ID for an About box.
    /// </summary>
    [DispId(-552)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    public virtual extern void AboutBox();
  }

  /// <summary>
  /// InterfaceType 2 is IDispatch, so calls are resolved by DispId rather than vtable slot.
  /// </summary>
  [Guid("196F3220-7B33-11CF-9B59-00006E44AAB2")]
  [InterfaceType((short)2)]
  [TypeLibType((short)4112)]
  [ComImport]
  public interface _DTwain {
    // Methods:
    [DispId(18)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    void SelectScanner();

    [DispId(20)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    void Scan([In]bool bShowUI);

    [DispId(-552)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    void AboutBox();
  }

  [Guid("196F3221-7B33-11CF-9B59-00006E44AAB2")]
  [InterfaceType((short)2)]
  [TypeLibType((short)4096)]
  [ComImport]
  public interface _DTwainEvents {
    // Methods:
    [DispId(1)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    void Scan([In]short EventType, [In]short Status, [In]int hDIB);

    [DispId(2)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
    void ScanDone([In]short EventType, [In]short Status, [In]int hDIB);
  }

  /// <summary>
  /// Default is -1, outside the 0–3 range of the real pixel types.
  /// </summary>
  public enum enumPixelType {
    Default = -1,
    BW = 0,
    Gray = 1,
    RGBColor = 2,
    PaletteColor = 3
  }

  /// <summary>
  /// Values skip 1, so casting 1 gives an unnamed member.
  /// </summary>
  public enum enumTransferMode {
    Native = 0,
    Buffered = 2
  }

  /// <summary>
  /// Signature matches _DTwainEvents.ScanDone; ComVisible false keeps the delegate out of COM.
  /// </summary>
  [ComVisible(false)]
  public delegate void _DTwainEvents_ScanDoneEventHandler(short EventType, short Status, int hDIB);

  [ComVisible(false)]
  public delegate void _DTwainEvents_ScanEventHandler(short EventType, short Status, int hDIB);
}
