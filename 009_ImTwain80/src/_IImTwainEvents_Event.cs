namespace ImTwain80
{
	using System;
	using System.Runtime.InteropServices;

	/// <summary>
	/// Event interface of the TWAIN control: one event, raised for each page the source hands
	/// over.
	/// </summary>
	[ComVisible(false)]
	[TypeLibType((short)16)]
	public interface _IImTwainEvents_Event
	{
		event _IImTwainEvents_PageScannedEventHandler PageScanned;
	}

	[ComVisible(false)]
	public delegate void _IImTwainEvents_PageScannedEventHandler(int EventType, int Status, int hDIB);

	/// <summary>
	/// Sink advised on the control's connection point: it forwards PageScanned to the delegate that
	/// the event provider gave it. The cookie is the one Unadvise needs.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType((short)16)]
	public sealed class _IImTwainEvents_SinkHelper
	{
		public _IImTwainEvents_PageScannedEventHandler m_PageScannedDelegate;

		public int m_dwCookie;

		public void PageScanned(int EventType, int Status, int hDIB)
		{
			if (m_PageScannedDelegate != null)
			{
				m_PageScannedDelegate(EventType, Status, hDIB);
			}
		}

		internal _IImTwainEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_PageScannedDelegate = null;
		}
	}

	internal sealed partial class _IImTwainEvents_EventProvider
	{
		~_IImTwainEvents_EventProvider()
		{
			Release();
		}

		/// <summary>
		/// Unadvises every sink still advised and lets go of the connection point.
		/// </summary>
		private void Release()
		{
			lock (this)
			{
				if (this.m_ConnectionPoint == null)
				{
					return;
				}
				foreach (_IImTwainEvents_SinkHelper pEventSink in this.m_aEventSinkHelpers)
				{
					this.m_ConnectionPoint.Unadvise(pEventSink.m_dwCookie);
				}
				Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
				this.m_aEventSinkHelpers = null;
			}
		}
	}
}
