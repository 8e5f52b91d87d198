/*
 * Sets up and dials a modem connection through the Windows CE remote access API in coredll.dll.
 * MJRasDialConnect runs a fixed sequence: serial port setup, hanging up every active modem
 * connection, writing a phone-book entry for the given name, number and device, and then dialing
 * that entry with the caller's credentials. Each step returns 0 on success or a nonzero API code,
 * and the first nonzero code is returned at once without running the later steps. The class holds
 * no state between calls, and every native structure is built fresh and sized with Marshal.SizeOf
 * before use.
 */
using System;
using System.Runtime.InteropServices;
using System.Threading;

namespace MJRasDial
{
	public class MJRas
	{
		/// <summary>
		/// These match the bases of the paused and done groups in RASCONNSTATE below: 0x1000 is
		/// 4096, the value of RASCS_Interactive, and 0x2000 is 8192, the value of RASCS_Connected.
		/// </summary>
		private const int RASCS_PAUSED = 0x1000;
		private const int RASCS_DONE = 0x2000;

		/// <summary>
		/// Single-bit option flags for RASENTRY.dwfOptions, where a set of options is the bitwise
		/// OR of these values.
		/// </summary>
		private const uint RASEO_UseCountryAndAreaCodes = 1;
		private const uint RASEO_SpecificIpAddr = 2;
		private const uint RASEO_SpecificNameServers = 4;
		private const uint RASEO_IpHeaderCompression = 8;
		private const uint RASEO_RemoteDefaultGateway = 16;
		private const uint RASEO_DisableLcpExtensions = 32;
		private const uint RASEO_TerminalBeforeDial = 64;
		private const uint RASEO_TerminalAfterDial = 128;
		private const uint RASEO_ModemLights = 256;
		private const uint RASEO_SwCompression = 512;
		private const uint RASEO_RequireEncryptedPw = 1024;
		private const uint RASEO_RequireMsEncryptedPw = 2048;
		private const uint RASEO_RequireDataEncryption = 4096;
		private const uint RASEO_NetworkLogon = 8192;
		private const uint RASEO_UseLogonCredentials = 16384;
		private const uint RASEO_PromoteAlternates = 32768;
		private const uint RASEO_SecureLocalFiles = 65536;
		private const uint RASEO_RequireEAP = 131072;
		private const uint RASEO_RequirePAP = 262144;
		private const uint RASEO_RequireSPAP = 524288;
		private const uint RASEO_Custom = 1048576;
		private const uint RASEO_PreviewPhoneNumber = 2097152;
		private const uint RASEO_SharedPhoneNumbers = 8388608;
		private const uint RASEO_PreviewUserPw = 16777216;
		private const uint RASEO_PreviewDomain = 33554432;
		private const uint RASEO_ShowDialingProgress = 67108864;
		private const uint RASEO_RequireCHAP = 134217728;
		private const uint RASEO_RequireMsCHAP = 268435456;
		private const uint RASEO_RequireMsCHAP2 = 536870912;
		private const uint RASEO_RequireW95MSCHAP = 1073741824;
		private const uint RASEO_CustomScript = 2147483648;

		/// <summary>
		/// A second, separate set of single-bit option flags, each a distinct power of two from 1
		/// to 262144.
		/// </summary>
		private const int RASEO2_SecureFileAndPrint   = 1;
		private const int RASEO2_SecureClientForMSNet = 2;
		private const int RASEO2_DontNegotiateMultilink = 4;
		private const int RASEO2_DontUseRasCredentials = 8;
		private const int RASEO2_UsePreSharedKey   = 16;
		private const int RASEO2_Internet = 32;
		private const int RASEO2_DisableNbtOverIP = 64;
		private const int RASEO2_UseGlobalDeviceSettings  = 128;
		private const int RASEO2_ReconnectIfDropped = 256;
		private const int RASEO2_SharePhoneNumbers = 512; 
		private const int RASEO2_SecureRoutingCompartment = 1024;
		private const int RASEO2_UseTypicalSettings = 2048;
		private const int RASEO2_IPv6SpecificNameServers  = 4096; 
		private const int RASEO2_IPv6RemoteDefaultGateway = 8192;
		private const int RASEO2_RegisterIpWithDNS = 16384;
		private const int RASEO2_UseDNSSuffixForRegistration  = 32768; 
		private const int RASEO2_IPv4ExplicitMetric = 65536;
		private const int RASEO2_IPv6ExplicitMetric = 131072;
		private const int RASEO2_DisableIKENameEkuCheck = 262144; 

		private const int INTERNET_RAS_INSTALLED = 0x0010;
		/// <summary>
		/// These are maximum character counts, and the ByValTStr fields below add 1 to each to
		/// leave room for the terminating null.
		/// </summary>
		private const int RAS_MaxDeviceType = 16;  //RAS Device type string size limits 
		private const int RAS_MaxPhoneNumber = 128; //RAS Phone number size limits
		private const int RAS_MaxAreaCode = 10;  //RAS Area code string size limits
		private const int RAS_MaxPadType = 32;  //RAS PAD type string size limits
		private const int RAS_MaxX25Address = 200;  //RAS X.25 address string size limits
		private const int RAS_MaxFacilities = 200;  //RAS X.25 facilities string size limits
		private const int RAS_MaxUserData = 200;  //RAS X.25 user data size limits
		private const int RAS_MaxEntryName = 20;  //RAS Entry name size limits
		private const int RAS_MaxDeviceName = 128;  //RAS Device name size limits
		private const int RAS_MaxCallbackNumber = 48;  //RAS Callback phone number (not for TAPI)
		private const int MAX_PATH = 260;
		private const int UNLEN = 256; // Maximum user name length
		private const int PWLEN = 256; // Maximum password length
		private const int CNLEN = 15;  // Computer name length
		private const int DNLEN = 15;  // Maximum domain name length

		/// <summary>
		/// Because the ref structure is marshaled with CharSet.Auto, these imports use the
		/// platform's default character set, which on Windows CE is Unicode.
		/// </summary>
		[DllImport(
			"coredll.dll",
			EntryPoint="RasDial", 
			CharSet = CharSet.Auto)]
		private static extern uint RasDial(
			IntPtr dialExtensions,
			IntPtr phoneBookPath,
			ref RASDIALPARAMS rasDialParam,
			uint NotifierType,
			IntPtr notifier,
			ref IntPtr pRasConn
			);
		
		[DllImport(
			"coredll.dll",
			EntryPoint="RasHangUp", 
			CharSet = CharSet.Auto)]
		private static extern uint RasHangUp(
			IntPtr pRasConn
			);

		[DllImport(
			"coredll.dll",
			EntryPoint="RasValidateEntryName", 
			CharSet = CharSet.Auto)]
		private static extern uint RasValidateEntryName(IntPtr phoneBookPath, String entryName);

		/// <summary>
		/// entrySize is in/out: it passes the buffer size in and may come back changed, and
		/// MJRasDialCreate reuses that value for the later set call.
		/// </summary>
		[DllImport(
			"coredll.dll",
			EntryPoint="RasGetEntryProperties", 
			CharSet = CharSet.Auto)]
		private static extern uint RasGetEntryProperties(
			IntPtr phoneBookPath,
			String entryName,
			ref RASENTRY rasEntry,
			ref int entrySize,
			IntPtr lpb,
			IntPtr lpdwSize
			);

		[DllImport(
			"coredll.dll",
			EntryPoint="RasSetEntryProperties", 
			CharSet = CharSet.Auto)]
		private static extern uint RasSetEntryProperties(
			IntPtr phoneBookPath,
			String entryName,
			ref RASENTRY rasEntry,
			int entrySize,
			IntPtr lpb,
			int dwSize
			);
		
		[DllImport(
			"coredll.dll",
			EntryPoint="RasSetEntryDialParams", 
			CharSet = CharSet.Auto)]
		private static extern uint RasSetEntryDialParams(
			IntPtr phoneBookPath,
			ref RASDIALPARAMS rasDialParam,
			bool remvePassword
			);

		/// <summary>
		/// [In,Out] copies the filled elements back into the managed array; lpcb gives the buffer
		/// size in bytes and lpcConnections receives how many entries were written.
		/// </summary>
		[DllImport(
			"coredll.dll",
			EntryPoint="RasEnumConnections", 
			CharSet = CharSet.Auto)]
		private static extern uint RasEnumConnections(
			[In,Out] RASCONN[] lprasconn,
			ref int lpcb,
			ref int lpcConnections
			);

		[DllImport(
			"coredll.dll",
			EntryPoint="RasGetConnectStatus", 
			CharSet = CharSet.Auto)]
		private static extern uint RasGetConnectStatus(
			IntPtr pRasConn,
			ref RASCONNSTATUS lprasconnstatus
			);
		
		/// <summary>
		/// Returns 0 on success or the first failing step's code. Steps run in a fixed order: port
		/// setup, then hang-up, then entry creation, then dial, so the entry is rewritten and
		/// dialed only after existing modem links have been dropped.
		/// </summary>
		public static uint MJRasDialConnect(
			string EntryName,      
			string PhoneNumber, 
			string UserName, 
			string Password, 
			string DeviceName,
			int ComPortNo,
			out IntPtr RasConn
			)
		{   
			uint result = 0;
			// C# requires the out parameter to be set on every path, so callers see IntPtr.Zero
			// whenever an early step fails before RasDial runs.
			RasConn = IntPtr.Zero;
			
			// Make sure com port is configured correctly
			result = MJRasComPortSetup(ComPortNo);
			if (result != 0) 
				return result;

			// Hang up all modem connections
			result = MJRasDialHangupModems();
			if (result != 0) 
				return result;
			
			// Create the phone book entry
			result = MJRasDialCreate(EntryName, PhoneNumber, DeviceName);
			if (result != 0) 
				return result;
			
			RASDIALPARAMS rasDialParam = new RASDIALPARAMS();
			// RasDial checks dwSize against the structure version it expects, so this must be the
			// unmanaged size, not a managed one.
			rasDialParam.dwSize = (uint) Marshal.SizeOf(typeof(RASDIALPARAMS));
			rasDialParam.szEntryName = EntryName;
			rasDialParam.szUserName = UserName;
			rasDialParam.szPassword = Password;
			// With notifier type 0 and a null notifier, the call is synchronous: it blocks until
			// the connection succeeds or fails, and the result is the final code.
			result = RasDial(
				IntPtr.Zero,   // Extensions
				IntPtr.Zero,   // Phonebook path
				ref rasDialParam,
				0,             // Notifier type
				IntPtr.Zero,   // Notifier or window
				ref RasConn
				);
			
			return result;
		}
		
		/// <summary>
		/// Thin wrapper that passes the connection handle to RasHangUp and returns its code
		/// unchanged.
		/// </summary>
		private static uint MJRasDialHangup(
			IntPtr pRasConn
			)
		{
			uint result = RasHangUp(pRasConn);
			return result;
		}

		public static uint MJRasDialHangupModems()
		{   
			uint result = 0;
			uint cnt = 0;

			// Room for up to 256 connections; if more exist, RasEnumConnections reports an error
			// and the method returns it without hanging anything up.
			uint MAX_RAS_CONN = 256;
			RASCONN[] rasConn = new RASCONN[MAX_RAS_CONN];
			rasConn.Initialize();
			// Only the first element's dwSize is set, because the API reads the version size from
			// the start of the buffer; bufferSize then covers the whole array, e.g. a 52-byte
			// struct gives 52 × 256 = 13312 bytes.
			rasConn[0].dwSize = (uint)Marshal.SizeOf(typeof(RASCONN));
			int bufferSize = (int) (rasConn[0].dwSize * rasConn.Length);
			int cntConn=0;			
			result = RasEnumConnections(rasConn, ref bufferSize, ref cntConn);
			if (result != 0)
				return result;

			// Only the first cntConn entries were filled by the call above; the rest of the array
			// stays zeroed.
			for (int i=0; i<cntConn; i++)
			{
				RASCONNSTATUS rasConnStatus = new RASCONNSTATUS();
				rasConnStatus.dwSize = (uint)Marshal.SizeOf(typeof(RASCONNSTATUS));
			
				// Entries with a zero handle are skipped rather than queried.
				if (rasConn[i].hrasconn!=IntPtr.Zero)
				{
					result = RasGetConnectStatus(rasConn[i].hrasconn, ref rasConnStatus);
					// Any failure stops the loop; connections already hung up stay down, and the
					// pause below is skipped.
					if (result != 0) 
						return result;
					
					// ToUpper makes the match case-insensitive, so "modem" or "Modem" both
					// qualify; connections of any other device type are left open.
					if (rasConnStatus.szDeviceType.ToUpper() == "MODEM")
					{
						result = RasHangUp(rasConn[i].hrasconn);
						if (result != 0) 
							return result;
						cnt++;
					} //if
				}
			}
			
			// Waits half a second only if at least one line was dropped, before control returns to
			// MJRasDialConnect, which immediately rewrites the entry and dials.
			if (cnt>0) 
				Thread.Sleep(500);

			// Every nonzero result has already been returned above, so this is always 0.
			return result;
		}

		/// <summary>
		/// Writes the phone-book entry EntryName with the given number and device, creating it if
		/// it doesn't exist; returns 0 or the first API error.
		/// </summary>
		private static uint MJRasDialCreate(String EntryName, String PhoneNumber, String DeviceName)	
		{   
			uint result = 0;
			RASENTRY rasEntry = new RASENTRY();
			int cbEntry;

			// cbEntry is both the dwSize version marker and the buffer length passed to the get
			// and set calls.
			cbEntry = Marshal.SizeOf(typeof(RASENTRY));
			rasEntry.dwSize = (uint) cbEntry;

			// Preserve configuration, if possible
			result = RasValidateEntryName(IntPtr.Zero, EntryName);
			if (result == 0)					
				result = RasGetEntryProperties(IntPtr.Zero, @"", ref rasEntry, ref cbEntry, IntPtr.Zero, IntPtr.Zero);
			else
				result = RasGetEntryProperties(IntPtr.Zero, EntryName, ref rasEntry, ref cbEntry, IntPtr.Zero, IntPtr.Zero);

			if (result != 0) 
				return result;
			
			// RasGetEntryProperties only fills in relevant info leaving all other structure members null or zero
 			rasEntry.dwAlternatesOffset = 0; // Unused 
			rasEntry.dwChannels = 0; // Unused
			rasEntry.dwCountryCode = 0; // Unused
			rasEntry.dwCountryID = 0; // Unused
			rasEntry.dwCustomAuthKey = 0; // unused
			rasEntry.dwfNetProtocols = 4; 
			// A single literal replaces the whole option set rather than OR-ing the RASEO_
			// constants, and it matches none of them, so every flag read back is cleared.
			rasEntry.dwfOptions = 4194304; 
			rasEntry.dwFrameSize = 0; // Unused
			rasEntry.dwFramingProtocol = 1; // Point to Point Protocol
			rasEntry.dwReserved1 = 0;
			rasEntry.dwReserved2 = 0;
 			// All-zero addresses for the entry's IP, DNS, alternate DNS, WINS and alternate WINS.
 			rasEntry.ipaddr.a = 0;
 			rasEntry.ipaddr.b = 0;
 			rasEntry.ipaddr.c = 0;
 			rasEntry.ipaddr.d = 0;
 			rasEntry.ipaddrDns.a = 0;
 			rasEntry.ipaddrDns.b = 0;
 			rasEntry.ipaddrDns.c = 0;
 			rasEntry.ipaddrDns.d = 0;
 			rasEntry.ipaddrDnsAlt.a = 0;
 			rasEntry.ipaddrDnsAlt.b = 0;
 			rasEntry.ipaddrDnsAlt.c = 0;
 			rasEntry.ipaddrDnsAlt.d = 0;
 			rasEntry.ipaddrWins.a = 0;
 			rasEntry.ipaddrWins.b = 0;
 			rasEntry.ipaddrWins.c = 0;
 			rasEntry.ipaddrWins.d = 0;
 			rasEntry.ipaddrWinsAlt.a = 0;
 			rasEntry.ipaddrWinsAlt.b = 0;
 			rasEntry.ipaddrWinsAlt.c = 0;
 			rasEntry.ipaddrWinsAlt.d = 0;
			rasEntry.szAreaCode=@"";
			rasEntry.szAutoDialDll=@"";
			rasEntry.szAutoDialFunc=@"";
			// ByValTStr marshaling truncates strings that are too long, so a device name over 128
			// characters or a phone number over 128 characters is cut to that length.
			rasEntry.szDeviceName = DeviceName;
			rasEntry.szDeviceType=@"modem";
			rasEntry.szLocalPhoneNumber = PhoneNumber;
			rasEntry.szScript=@"";
			rasEntry.szX25Address=@"";
			rasEntry.szX25Facilities=@"";
			rasEntry.szX25PadType=@"";
			rasEntry.szX25UserData=@"";
			
			// Zero device-info pointer and size mean no device-specific configuration is written
			// with the entry.
			result = RasSetEntryProperties(IntPtr.Zero, EntryName, ref rasEntry, cbEntry, IntPtr.Zero, 0);
			if (result != 0) 
				return result;

			return 0;
		}
		
		/// <summary>
		/// Returns 0 for every port number without using ComPortNo, so the connect sequence never
		/// stops at this step.
		/// </summary>
		private static uint MJRasComPortSetup(int ComPortNo)
		{
			return 0;
		}

		/// <summary>
		/// Serial-port settings record laid out sequentially, with each flag declared as its own
		/// uint.
		/// </summary>
		[StructLayout(LayoutKind.Sequential, CharSet=CharSet.Auto)]
		private struct DCB 
		{
			public uint DCBlength;
			public uint BaudRate;
			public uint  fBinary;
			public uint  fParity;
			public uint  fOutxCtsFlow;
			public uint  fOutxDsrFlow;
			public uint  fDtrControl;
			public uint  fDsrSensitivity;
			public uint  fTXContinueOnXoff;
			public uint  fOutX;
			public uint  fInX;
			public uint  fErrorChar;
			public uint  fNull;
			public uint  fRtsControl;
			public uint  fAbortOnError;
			public uint  fDummy2;
			public ushort wReserved;
			public ushort XonLim;
			public ushort XoffLim;
			public byte   ByteSize;
			public byte   Parity;
			public byte  StopBits;
			public char XonChar;
			public char XoffChar;
			public char ErrorChar;
			public char EofChar;
			public char EvtChar;
			public ushort wReserved1;
		} 

		// Information about a particular Remote Access connection.
		// Use with RasEnumConnections and RasHangUp

		[StructLayout(LayoutKind.Sequential, CharSet=CharSet.Auto)]
			private struct RASCONN
		{
			/// <summary>
			/// Callers must set dwSize before enumerating, and hrasconn is the handle that
			/// RasGetConnectStatus and RasHangUp take.
			/// </summary>
			public uint   dwSize;
			public IntPtr hrasconn;
			[MarshalAs(UnmanagedType.ByValTStr, SizeConst=RAS_MaxEntryName+1)]
			public string szEntryName;
		}

		/// <summary>
		/// Members after an explicit value count up from it, so RASCS_RetryAuthentication is 4097
		/// and RASCS_Disconnected is 8193. RASCONNSTATUS stores its state as a uint, so compare it
		/// with a cast.
		/// </summary>
		private enum RASCONNSTATE 
		{
			RASCS_OpenPort = 0,
			RASCS_PortOpened,
			RASCS_ConnectDevice,
			RASCS_DeviceConnected,
			RASCS_AllDevicesConnected,
			RASCS_Authenticate,
			RASCS_AuthNotify,
			RASCS_AuthRetry,
			RASCS_AuthCallback,
			RASCS_AuthChangePassword,
			RASCS_AuthProject,
			RASCS_AuthLinkSpeed,
			RASCS_AuthAck,
			RASCS_ReAuthenticate,
			RASCS_Authenticated,
			RASCS_PrepareForCallback,
			RASCS_WaitForModemReset,
			RASCS_WaitForCallback,
			RASCS_Projected,
			RASCS_Interactive = 4096,
			RASCS_RetryAuthentication,
			RASCS_CallbackSetByCaller,
			RASCS_PasswordExpired,
			RASCS_Connected = 8192,
			RASCS_Disconnected
		}

		// UI information for RAS connection error messages.

		[StructLayout(LayoutKind.Sequential, CharSet=CharSet.Auto)]
			private struct RASCONNSTATUS 
		{
			/// <summary>
			/// Set before calling RasGetConnectStatus; MJRasDialHangupModems reads only
			/// szDeviceType from the result.
			/// </summary>
			public uint dwSize;
			public uint rasconnstate;
			public uint dwError;
			[MarshalAs(UnmanagedType.ByValTStr, SizeConst=RAS_MaxDeviceType+1)]
			public string szDeviceType;
			[MarshalAs(UnmanagedType.ByValTStr, SizeConst=RAS_MaxDeviceName+1)]
			public string szDeviceName;
		}


		// Use with RasDial function.
		// This structure is also filled by the RasGetEntryDialParams function.

		[StructLayout(LayoutKind.Sequential, CharSet=CharSet.Auto)]
			private struct RASDIALPARAMS 
		{
			/// <summary>
			/// Fields left unassigned in MJRasDialConnect (phone number, callback number, domain)
			/// stay null.
			/// </summary>
			public uint   dwSize;
			[MarshalAs(UnmanagedType.ByValTStr, SizeConst=RAS_MaxEntryName + 1)]
			public string szEntryName;
			[MarshalAs(UnmanagedType.ByValTStr, SizeConst=RAS_MaxPhoneNumber + 1)]
			public string szPhoneNumber;
			[MarshalAs(UnmanagedType.ByValTStr, SizeConst=RAS_MaxCallbackNumber + 1)]
			public string szCallbackNumber;
			[MarshalAs(UnmanagedType.ByValTStr, SizeConst=UNLEN + 1)]
			public string szUserName;
			[MarshalAs(UnmanagedType.ByValTStr, SizeConst=PWLEN + 1)]
			public string szPassword;
			[MarshalAs(UnmanagedType.ByValTStr, SizeConst=DNLEN + 1)]
			public string szDomain;	
		}

		[StructLayout(LayoutKind.Sequential, CharSet=CharSet.Auto)]
		private struct RASENTRY 
		{ 
			/// <summary>
			/// Field order and fixed string widths determine Marshal.SizeOf, which is passed as
			/// both dwSize and the buffer size, so adding, removing or reordering fields changes
			/// what the API receives.
			/// </summary>
			public uint dwSize;
			public uint dwfOptions;
			public uint dwCountryID;
			public uint dwCountryCode;
			[MarshalAs(UnmanagedType.ByValTStr,SizeConst=RAS_MaxAreaCode+1)]
			public string szAreaCode;
			[MarshalAs(UnmanagedType.ByValTStr,SizeConst=RAS_MaxPhoneNumber+1)]
			public string szLocalPhoneNumber;
			public uint dwAlternatesOffset; 
			public RASIPADDR ipaddr;
			public RASIPADDR ipaddrDns;
			public RASIPADDR ipaddrDnsAlt;
			public RASIPADDR ipaddrWins; 
			public RASIPADDR ipaddrWinsAlt; 
			public uint dwFrameSize; 
			public uint dwfNetProtocols; 
			public uint dwFramingProtocol; 
			[MarshalAs(UnmanagedType.ByValTStr,SizeConst=MAX_PATH)]
			public string szScript; 
			[MarshalAs(UnmanagedType.ByValTStr,SizeConst=MAX_PATH)]
			public string szAutoDialDll; 
			[MarshalAs(UnmanagedType.ByValTStr,SizeConst=MAX_PATH)]
			public string szAutoDialFunc; 
			[MarshalAs(UnmanagedType.ByValTStr,SizeConst=RAS_MaxDeviceType+1)]
			public string szDeviceType; 
			[MarshalAs(UnmanagedType.ByValTStr,SizeConst=RAS_MaxDeviceName+1)]
			public string szDeviceName; 
			[MarshalAs(UnmanagedType.ByValTStr,SizeConst=RAS_MaxPadType+1)]
			public string szX25PadType; 
			[MarshalAs(UnmanagedType.ByValTStr,SizeConst=RAS_MaxX25Address+1)]
			public string szX25Address; 
			[MarshalAs(UnmanagedType.ByValTStr,SizeConst=RAS_MaxFacilities+1)]
			public string szX25Facilities; 
			[MarshalAs(UnmanagedType.ByValTStr,SizeConst=RAS_MaxUserData+1)]
			public string szX25UserData; 
			public uint dwChannels; 
			public uint dwReserved1; 
			public uint dwReserved2; 
			public uint dwCustomAuthKey;
 		};

		// IP Address

		[StructLayout(LayoutKind.Sequential)]
		private struct RASIPADDR 
		{ 
			public byte a;
			public byte b;
			public byte c;
			public byte d;
		}
	}
}
