/*
 * Connects COM connection-point events to .NET PageScanned handlers. The constructor keeps the
 * container, and the first handler added triggers Init, which looks up the connection point and
 * creates the sink list. Each handler gets its own sink helper, advised on the connection point
 * and holding its cookie. Removing the last handler releases the connection point and nulls the
 * list, so a later add runs Init again. Add and remove both lock on the instance.
 */
namespace ImTwain80
{
	using System;
	using System.Runtime.InteropServices;
	using System.Runtime.InteropServices.ComTypes;

	internal sealed partial class _IImTwainEvents_EventProvider : _IImTwainEvents_Event, IDisposable
	{
		private IConnectionPointContainer m_ConnectionPointContainer;

		private System.Collections.ArrayList m_aEventSinkHelpers;

		private IConnectionPoint m_ConnectionPoint;

		private void Init()
		{
			IConnectionPoint cP = null;
			Guid mDD8F846_D515_C14A_B29E_DB2394FC1467REF1 = new Guid(new byte[] {0xc,0x55,0x2f,0xf8,0xd5,0x15,0xc1,0x4a,0xb2,0x9e,0xdb,0x23,0x94,0xfc,0x14,0x67});
			m_ConnectionPointContainer.FindConnectionPoint(ref mDD8F846_D515_C14A_B29E_DB2394FC1467REF1, out cP);
			this.m_ConnectionPoint = cP;
			this.m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		public event _IImTwainEvents_PageScannedEventHandler PageScanned
		{
			add
			{
				lock(this)
				{
					if (this.m_ConnectionPoint == null)
					{
						Init();
					}
					_IImTwainEvents_SinkHelper pEventSink = new _IImTwainEvents_SinkHelper();
					int cookie = 0;
					// Advise hands back the cookie needed to unadvise this sink later.
					this.m_ConnectionPoint.Advise(pEventSink, out cookie);
					pEventSink.m_dwCookie = cookie;
					pEventSink.m_PageScannedDelegate = value;
					this.m_aEventSinkHelpers.Add(pEventSink);
				}
			}
			remove
			{
				lock(this)
				{
					if (this.m_aEventSinkHelpers != null)
					{
						int cnt = this.m_aEventSinkHelpers.Count;
						int index = 0;
						if (0 < cnt)
						{
							do
							{
								_IImTwainEvents_SinkHelper pEventSink = (_IImTwainEvents_SinkHelper) m_aEventSinkHelpers[index];
								// Only the first sink whose delegate equals the handler is
								// removed, and the break stops the search there.
								if (pEventSink.m_PageScannedDelegate != null && (pEventSink.m_PageScannedDelegate.Equals(value) == true))
								{
									this.m_aEventSinkHelpers.RemoveAt(index);
									this.m_ConnectionPoint.Unadvise(pEventSink.m_dwCookie);
									// cnt was read before RemoveAt, so a value of 1 means the list
									// is now empty.
									if (1 >= cnt)
									{
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
										this.m_ConnectionPoint = null;
										this.m_aEventSinkHelpers = null;
									}
									break;
								}
								index = index + 1;
							}
							while (index < cnt);
						}
					}
				}
			}
		}

		public _IImTwainEvents_EventProvider(object pUnk) : base()
		{
			this.m_ConnectionPointContainer = (IConnectionPointContainer) pUnk;
		}

		public void Dispose()
		{
			Release();
			GC.SuppressFinalize(this);
		}
	}
}
