/*
 * Opens a network connection through a native connection manager, waits for it to settle and later
 * releases it. Connect fills a ConnectionInfo, asks for a connection and stores the returned
 * handle in hconnmgr. It then polls that handle's status every half second. Disconnect releases
 * whatever handle hconnmgr holds, so Connect must succeed first for Disconnect to do anything.
 */
using System;
using System.Runtime.InteropServices;

namespace ConnectionManager {
	public class ConnectionManager {
		#region Private Structures

		/// <summary>
		/// It is declared as a class, so passing it to the native call marshals a pointer to the
		/// struct. Field order and sizes must match the native layout exactly.
		/// </summary>
		[StructLayoutAttribute(LayoutKind.Sequential, CharSet=System.Runtime.InteropServices.CharSet.Ansi)]
		private class ConnectionInfo {
			public int cbSize = 64;
			public int dwParams = 0;
			public int dwFlags = 0;
			public int dwPriority = 0;
			public int bExclusive = 0;
			public int bDisabled = 0;
			public Guid guidDestNet = Guid.Empty;
			public IntPtr hWnd = IntPtr.Zero;
			public int uMsg = 0;
			public int lParam = 0;
			public int ulMaxCost = 0;
			public int ulMinRcvBw = 0;
			public int ulMaxConnLatency = 0;
		}

		/// <summary>
		/// The entry name buffer holds RAS_MaxEntryName+1 = 21 characters; the extra one is for the
		/// terminating null.
		/// </summary>
		private const int RAS_MaxEntryName = 20;
		[StructLayout(LayoutKind.Sequential, CharSet = CharSet.Auto)]
		private struct RasConn
		{
		  public int dwSize;
		  public IntPtr hRasconn;         
		  [MarshalAs(UnmanagedType.ByValTStr, SizeConst = RAS_MaxEntryName+1)]
		  public string szEntryName;
		}
		#endregion

		#region Private Constants

		/// <summary>
		/// The status codes group by value: 0x10–0x11 are connected states, 0x20–0x2B are
		/// disconnected or failed, 0x40–0x42 are waiting, and 0x80–0x81 are disconnecting.
		/// </summary>
		private const int CONNMGR_STATUS_UNKNOWN = 0x00;
		private const int CONNMGR_STATUS_CONNECTED = 0x10;
		private const int CONNMGR_STATUS_SUSPENDED = 0x11;
		private const int CONNMGR_STATUS_DISCONNECTED = 0x20;
		private const int CONNMGR_STATUS_CONNECTIONFAILED = 0x21;
		private const int CONNMGR_STATUS_CONNECTIONCANCELED = 0x22;
		private const int CONNMGR_STATUS_CONNECTIONDISABLED = 0x23;
		private const int CONNMGR_STATUS_NOPATHTODESTINATION = 0x24;
		private const int CONNMGR_STATUS_WAITINGFORPATH = 0x25;
		private const int CONNMGR_STATUS_WAITINGFORPHONE = 0x26;
		private const int CONNMGR_STATUS_PHONEOFF = 0x27;
		private const int CONNMGR_STATUS_EXCLUSIVECONFLICT = 0x28;
		private const int CONNMGR_STATUS_NORESOURCES = 0x29;
		private const int CONNMGR_STATUS_CONNECTIONLINKFAILED = 0x2A;
		private const int CONNMGR_STATUS_AUTHENTICATIONFAILED = 0x2B;
		private const int CONNMGR_STATUS_WAITINGCONNECTION = 0x40;
		private const int CONNMGR_STATUS_WAITINGFORRESOURCE = 0x41;
		private const int CONNMGR_STATUS_WAITINGFORNETWORK = 0x42;
		private const int CONNMGR_STATUS_WAITINGDISCONNECTION = 0x80;
		private const int CONNMGR_STATUS_WAITINGCONNECTIONABORT = 0x81;
		#endregion

		#region Private Members

		[DllImport("cellcore.dll", EntryPoint="ConnMgrEstablishConnection")]
		private static extern int ConnMgrEstablishConnection(ConnectionInfo connInfo, out IntPtr connection);

		[DllImport("cellcore.dll", EntryPoint="ConnMgrConnectionStatus")]
		private static extern int ConnMgrConnectionStatus(IntPtr hConnection, out int pdwStatus);
		
		/// <summary>
		/// The caller supplies the array and its byte size through lpcb, and lpcConnections
		/// receives the number of entries filled.
		/// </summary>
		[System.Runtime.InteropServices.DllImport("coredll.dll",CharSet = CharSet.Auto)]
		private static extern UInt32 RasEnumConnections
		(
		  [In(), Out()] 
		  ConnectionManager.RasConn [] lpRasconn,  
		  ref int lpcb,                           
		  out int lpcConnections // How many connections there actually are
		);

		[System.Runtime.InteropServices.DllImport("coredll.dll")]
		private static extern UInt32 RasHangUp
		(
		  IntPtr hRasConn
		);

		[DllImport("cellcore.dll", EntryPoint = "ConnMgrReleaseConnection")]
		private static extern int ConnMgrReleaseConnection(IntPtr hConnection, bool bCache);

		/// <summary>
		/// Connect sets this handle and Disconnect reads it; zero means no connection was ever
		/// established.
		/// </summary>
		IntPtr hconnmgr = IntPtr.Zero;
		#endregion

		#region Public Constructor

		public ConnectionManager()
		{
		}

		#endregion

		#region Public Methods

		public void Connect() {
			ConnectionInfo ci = new ConnectionInfo();
			// The measured marshaled size replaces the default of 64, so the native side reads the
			// real struct length.
			ci.cbSize = Marshal.SizeOf( ci ); 
			ci.dwFlags = 0;
			ci.dwParams = 1;
			ci.guidDestNet = new Guid("{436EF144-B4FB-4863-A041-8F905A62C572}");
			ci.dwPriority = 0x00008000; 
			ci.bExclusive = 0;
			ci.bDisabled = 0;
			ci.hWnd = IntPtr.Zero;
			ci.lParam = 0;

			// A nonzero result means no handle was obtained; Connect then returns without polling
			// or reporting anything.
			if (ConnMgrEstablishConnection(ci, out hconnmgr) == 0) {
				bool waiting = false;
				// The loop ends on the connected status, one of the failure statuses below or a failed status query;
				// every other status, including the waiting ones, keeps polling with no timeout.
				while (!waiting) {
					int status;
					int result = ConnMgrConnectionStatus(hconnmgr, out status);
					if (result == 0) {
						switch(status) {
							case CONNMGR_STATUS_CONNECTED:
								waiting = true;
								break;
							case CONNMGR_STATUS_CONNECTIONFAILED:
							case CONNMGR_STATUS_CONNECTIONCANCELED:
							case CONNMGR_STATUS_CONNECTIONDISABLED:
							case CONNMGR_STATUS_NOPATHTODESTINATION:
							case CONNMGR_STATUS_CONNECTIONLINKFAILED:
							case CONNMGR_STATUS_AUTHENTICATIONFAILED:
								waiting = true;
								// Error!
								break;
							// These cases do nothing, exactly like unlisted statuses, so the loop
							// keeps polling.
							case CONNMGR_STATUS_WAITINGFORPATH:
								break;
							case CONNMGR_STATUS_WAITINGFORPHONE:
								break;
							case CONNMGR_STATUS_PHONEOFF:
								break;
							case CONNMGR_STATUS_EXCLUSIVECONFLICT:
								break;
							case CONNMGR_STATUS_NORESOURCES:
								break;
						}
						// The sleep also runs after the final connected or failed status, so even
						// a first-poll success returns after 500 ms.
						System.Threading.Thread.Sleep(500);
					} else {
						// A failed status query leaves the loop at once, skipping the sleep, and
						// Connect returns normally.
						break;
					}
				}
			}
		}

		public void Disconnect() {
			// This does nothing if Connect never obtained a handle; the release call's result is
			// ignored.
			if (hconnmgr != IntPtr.Zero) {
				ConnMgrReleaseConnection(hconnmgr, false);
			}
		}
		#endregion
	}
}
