/*
 * Wraps the RFID reader functions of M3PosDll.dll: init, close, and a read mode that is given a
 * receiving window handle. The tRfMsg structure and the constants describe the card data the
 * reader reports. The ISO, card-info and card-type codes occupy separate 4-bit fields that are
 * picked out with ISOMASK, CARDINFOMASK and CARDTYPEMASK.
 */
using System;
using System.Runtime.InteropServices;

namespace M3PosDllNet
{
    public class M3PosRfidNet
    {
        //struct
        [StructLayout(LayoutKind.Sequential)]
        public struct tRfMsg
        {
            public uint CardDisplayStatus;
            public uint CardTransTotalCount;
            public uint CardOKProcesscount;

            public uint CardISO;

            public uint CardLowStatus;
            public uint CardInfo;

            public uint CardType;
            public uint UIDLength;

            /// <summary>
            /// Fixed inline array of 10 signed bytes; UIDLength is a separate field.
            /// </summary>
            [MarshalAs(UnmanagedType.ByValArray, SizeConst = 10)]
                public sbyte[] UID;

            public sbyte ColPos;
            public sbyte Flag;
            public sbyte Dsfid;
        };

        public const int WM_USER = 1024;

        /// <summary>
        /// WM_USER + 1 = 0x0401.
        /// </summary>
        public const int WM_DISP_CARD = (WM_USER + 1);

        public const int RFCARDMASK = 0xF000;
        /// <summary>
        /// RF_TIMEOUT equals the whole RFCARDMASK, and RF_ERR's bit 0x1000 lies inside it. Compare
        /// the masked value for equality: 0xF000 means timeout and 0x1000 means error.
        /// </summary>
        public const int RF_TIMEOUT = 0xF000;
        public const int RF_ERR = 0x0001000;
        public const int NO_CARD = 0x0000;

        /// <summary>
        /// Example: 0x0112 &amp; CARDTYPEMASK = 0x0100 (TYPE_ISO14443_A), &amp; CARDINFOMASK =
        /// 0x0010 (MIFARE_1K), and &amp; ISOMASK = 0x0002 (ISO14443_4).
        /// </summary>
        public const int ISOMASK = 0x0000000F;
        public const int ISO14443_3 = 0x0001;
        public const int ISO14443_4 = 0x0002;
        public const int ISO15693 = 0x0003;
        public const int CARDINFOMASK = 0x000000F0;
        public const int MIFARE_1K = 0x0010;
        public const int MIFARE_4K = 0x0020;
        public const int MIFARE_UL = 0x0030;
        public const int MIFARE_DESFire = 0x0040;
        public const int PAYPASS = 0x0050;
        public const int PAYWAVE = 0x0060;
        public const int TMONEY = 0x0070;
        public const int RF_ETC = 0x0080;
        public const int CARDTYPEMASK = 0x00000F00;
        public const int TYPE_ISO14443_A = 0x0100;
        public const int TYPE_ISO14443_B = 0x0200;
        public const int TYPE_ISO15693 = 0x0300;

        //define 
        [DllImport("M3PosDll.dll", EntryPoint = "Init_POSRfid", CallingConvention = CallingConvention.Cdecl)]
        private static extern Int32 Init_POSRfid();
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "Close_POSRfid", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool Close_POSRfid();
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "ReadMode_POSRfid", CallingConvention = CallingConvention.Cdecl)]
        private static extern Int32 ReadMode_POSRfid(bool bMode, IntPtr hRecvWnd);
       

        //export method
        public Int32 Init_Rfid()
        {
            return Init_POSRfid();
        }
        //---------------------------------------------------------------------------------
        public bool Close_Rfid()
        {
            return Close_POSRfid();
        }
        //---------------------------------------------------------------------------------
        public Int32 ReadMode_Rfid(bool bMode, IntPtr hRecvWnd)
        {
            // The window handle is handed to the native side as is, and the Int32 result is
            // returned unchanged.
            return ReadMode_POSRfid(bMode, hRecvWnd);
        }        
    }
}
