/*
 * Wraps the IC card functions of M3PosDll.dll for managed callers. Each public method passes its
 * arguments unchanged to a private cdecl import and returns the native result as is, with no
 * checking or exceptions. The port is opened with a COM port number and a window handle, and it is
 * closed with a separate call. The message structure and message id are declared here so callers
 * can match the native layout and message number.
 */
using System;
using System.Runtime.InteropServices;

namespace M3PosDllNet
{
    public class M3PosICCardNet
    {
        //struct
        [StructLayout(LayoutKind.Sequential)]
        public struct ICCARD_MESSAGE
        {
            /// <summary>
            /// The array is marshalled inline as a fixed 515-byte block, so the structure's native
            /// layout holds the bytes themselves and not a pointer, followed by the 16-bit length
            /// field.
            /// </summary>
            [MarshalAs(UnmanagedType.ByValArray,SizeConst=515)]
                public byte[] ucRcvMsg;
            public UInt16 nMsgLen;            
        }
        /// <summary>
        /// 0x0400 is the Windows WM_USER base, so this id is WM_USER + 10 = 0x040A, a private
        /// window message number.
        /// </summary>
        public const Int32 WM_ICCARD_MSG = (0x0400 + 10);
    
        //define 
        [DllImport("M3PosDll.dll", EntryPoint = "OpenPort_POSICCard",CallingConvention = CallingConvention.Cdecl)]
        private static extern Int32 OpenPort_POSICCard(Int32 ComPortNum, IntPtr pMainWnd);
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "ClosePort_POSICCard", CallingConvention = CallingConvention.Cdecl)]
        private static extern void ClosePort_POSICCard();
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "SamCheck_POSICCard", CallingConvention = CallingConvention.Cdecl)]
        private static extern Int32 SamCheck_POSICCard(Byte index);
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "SamPowerOff_POSICCard", CallingConvention = CallingConvention.Cdecl)]
        private static extern Int32 SamPowerOff_POSICCard(Byte index);
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "ICCardTest_POSICCard", CallingConvention = CallingConvention.Cdecl)]
        private static extern Int32 ICCardTest_POSICCard();        

        //export method
        public Int32 OpenPort_ICCard(int ComPortNum, IntPtr pMainWnd)
        {
            // The window handle is passed through as a raw IntPtr, and the Int32 status comes back
            // without being mapped or checked.
            return OpenPort_POSICCard(ComPortNum, pMainWnd);
        }
        //---------------------------------------------------------------------------------
        public void ClosePort_ICCard()
        {
            ClosePort_POSICCard();
        }
        //---------------------------------------------------------------------------------
        public Int32 SamCheck_ICCard(Byte index)
        {
             // The SAM slot index is passed as a single byte, and the native status code is
             // returned unchanged.
             return SamCheck_POSICCard(index);
        }
        //---------------------------------------------------------------------------------
        public Int32 SamPowerOff_ICCard(Byte index)
        {
            return SamPowerOff_POSICCard(index);
        }
        //---------------------------------------------------------------------------------
        public Int32 ICCardTest_ICCard()
        {
            return ICCardTest_POSICCard();
        }
    }
}
