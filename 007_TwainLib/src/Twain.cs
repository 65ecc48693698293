namespace TwainLib {

  using System.Runtime.InteropServices;

  /// <summary>
  /// Coclass interface of the TWAIN control: its default interface joined with its event
  /// interface, so that New Twain() makes a TwainClass.
  /// </summary>
  [ComImport]
  [Guid("196F3220-7B33-11CF-9B59-00006E44AAB2")]
  [CoClass(typeof(TwainClass))]
  public interface Twain : _DTwain, _DTwainEvents_Event {
  }

  /// <summary>
  /// Event interface of the coclass. TwainClass declares no events, so this interface holds none.
  /// </summary>
  [ComVisible(false)]
  [TypeLibType((short)16)]
  public interface _DTwainEvents_Event {
  }
}
