/*
 * Wraps the receipt printer functions of M3PosDll.dll. Most public methods forward their arguments
 * to a private cdecl import and return the native result unchanged. Output is built up on the
 * native side: text through Save_Spool, raw command bytes through Add_Command, and Print_Spool
 * then prints what has been collected. Barcode_Print and PrintBarcode_Printer build their own
 * GS-prefixed command sequences, add them with Add_Command, and finish with Print_Spool(true). The
 * enums and constants name the status bits, the barcode options and the layout of the native
 * printer data block.
 */
using System;
using System.Runtime.InteropServices;

namespace M3PosDllNet
{
    public class M3PosPrinterNet
    {
        //struct
        public const uint HWND_BROADCAST = 0xFFFF;       
        public const int WM_USER = 0x0400;
        /// <summary>
        /// WM_USER + 0x5A = 0x045A.
        /// </summary>
        public const int WM_POS_STATUS_MSG = WM_USER + 0x5A;        

        /// <summary>
        /// Sequential layout so this structure can sit inside PosDATA in native field order;
        /// changing the field types or order would shift every field after it.
        /// </summary>
        [StructLayout(LayoutKind.Sequential)]
        public struct CRITICAL_SECTION
        {
        public UInt32 LockCount;
            public IntPtr OwnerThread;
            public IntPtr hCrit;
            public byte needtrap;
            public UInt32 dwContentions;
        }
 
        /// <summary>
        /// Status bits that can be combined; test a flag with a bitwise AND, not with equality.
        /// </summary>
        public enum Printer_Status
        {
                NO_PAPER = 0x00000001,      // No paper  removed from the printer
	            PRT_BUSY = 0x00000002,      // Printing 
	            DRAWER_OPEN = 0x00000004,   // Drawer open
	            PNT_OFFLINE = 0x00000008,   // Printer offline( cover open )
	            READ_ERR = 0x00000010,      // Read error( Printer communication fail, power down )
	            COVER_OPEN = 0x00000400,    // Cover open
	            PRT_FEEDING = 0x00000800,   // Feeding
	            PAPER_END = 0x00002000,     // Paper end sensor 
	            PAPER_JAM = 0x00080000,     // paper jem
                PRINTING_STOP = 0x00400000, // printing process stop
                /// <summary>
                /// This value has two bits set (0x04000000 and 0x08000000). Checking (status &amp;
                /// PAPER_NEAR_END) == PAPER_NEAR_END requires both, while a nonzero AND accepts
                /// either one.
                /// </summary>
                PAPER_NEAR_END = 0x0C000000,//both near end sensor are low
                /// <summary>
                /// This value also has two bits set (0x20000000 and 0x40000000), so the same test
                /// for both bits against one applies.
                /// </summary>
                PAPER_ROLL_END = 0x60000000 //both end sensor are low    
        }

        public enum BarcodeFont
        {
            FONT_A = 0,
            FONT_B = 1
        }
        
        public enum Position
        {
            POSITION_0 = 0,
            POSITION_1 = 1,
            POSITION_2 = 2,
            POSITION_3 = 3
        }

        public enum BarcodeWidth
        {
            WIDTH_2 = 2,
            WIDTH_3 = 3,
            WIDTH_4 = 4,
            WIDTH_5 = 5,
            WIDTH_6 = 6
        }

        /// <summary>
        /// The values 0 to 6 are the byte that Barcode_Print writes straight after GS k to select
        /// the symbology.
        /// </summary>
        public enum Symbology
        {
            UPC_A = 0,
            UPC_E = 1,
            EAN_13 = 2,
            EAN_8 = 3,
            CODE_39 = 4,
            ITF = 5,
            CODARBAR = 6
        }

        /// <summary>
        /// Mirrors the native printer data block. The inline arrays have fixed sizes of
        /// MAX_BUFF_SIZE (10000) bytes, REV_BUFF_SIZE (100) bytes and 128 chars, so the field order
        /// and sizes define the marshalled layout.
        /// </summary>
        [StructLayout(LayoutKind.Sequential)]
        public struct PosDATA
        {
            public IntPtr hWnd;
                public IntPtr hPort;

                [MarshalAs(UnmanagedType.ByValArray, SizeConst = MAX_BUFF_SIZE)]
                public byte[] DataBuff;
            public int nBufIndex;

                [MarshalAs(UnmanagedType.ByValArray, SizeConst = REV_BUFF_SIZE)]
                public byte[] RcvBuff;
            public int nRcvIndex;

            public UInt32 dwThreadID;
                [MarshalAs(UnmanagedType.ByValArray, SizeConst = 128)]
                public char[] szErrMsg;
            public int nPrinterStatus;
            public int nWaitStatus;
            public bool bDeleteSpool;
            public CRITICAL_SECTION critical_POS;
        }
        
        public const int MAX_BUFF_SIZE = 10000;
        public const int REV_BUFF_SIZE = 100;
        /// <summary>
        /// Plain int copies of three Printer_Status bits, for testing the Int32 returned by
        /// Get_POSStatus_Printer without a cast.
        /// </summary>
        public const int NO_PAPER = 0x00000001;     // No paper  removed from the printer
        public const int PRT_BUSY = 0x00000002;      // Printing
        public const int READ_ERR = 0x00000010;      // Read error( Printer communication fail, power down )
        
        //define 
        [DllImport("M3PosDll.dll", EntryPoint = "Init_POSPrinter", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool Init_POSPrinter(IntPtr hWnd, string sPortName, UInt32 BaudRate);
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "Close_POSPrinter", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool Close_POSPrinter();
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "Add_Command", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool Add_Command([MarshalAs(UnmanagedType.LPArray, ArraySubType = UnmanagedType.I1)]byte[] cmd, Int32 Length);
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "Save_Spool", CallingConvention = CallingConvention.Cdecl)]
        private static extern Int32 Save_Spool(string strData, Int32 FontValue, bool Emphasis);
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "Print_Spool", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool Print_Spool(bool bDeleteSpool);
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "Clear_Spool", CallingConvention = CallingConvention.Cdecl)]
        private static extern void Clear_Spool();
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "GetPortHandle", CallingConvention = CallingConvention.Cdecl)]
        private static extern IntPtr GetPortHandle();
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "Get_POSError", CallingConvention = CallingConvention.Cdecl)]
        private static extern string Get_POSError();
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "Get_POSStatus", CallingConvention = CallingConvention.Cdecl)]
        private static extern Int32 Get_POSStatus();
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "Get_Version", CallingConvention = CallingConvention.Cdecl)]
        private static extern string Get_Version();
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "Get_PrinterDefaultPortName", CallingConvention = CallingConvention.Cdecl)]
        private static extern string Get_PrinterDefaultPortName();
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "Get_PrinterDefaultBaudRate", CallingConvention = CallingConvention.Cdecl)]
        private static extern UInt32 Get_PrinterDefaultBaudRate();
        //---------------------------------------------------------------------------------        
        [DllImport("M3PosDll.dll", EntryPoint = "Print_ImageEx", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool Print_ImageEx(string strImage, Byte scale);
        //---------------------------------------------------------------------------------        
        [DllImport("M3PosDll.dll", EntryPoint = "SetRightSpace_POSPrinter", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool SetRightSpace_POSPrinter(Byte space);
        //---------------------------------------------------------------------------------  
        [DllImport("M3PosDll.dll", EntryPoint = "HorizontalTab_POSPrinter", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool HorizontalTab_POSPrinter();
        //---------------------------------------------------------------------------------  
        [DllImport("M3PosDll.dll", EntryPoint = "UnderlineMode_POSPrinter", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool UnderlineMode_POSPrinter(Byte n);
        //---------------------------------------------------------------------------------  
        [DllImport("M3PosDll.dll", EntryPoint = "SetLineSpace_POSPrinter", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool SetLineSpace_POSPrinter(Byte space);
        //---------------------------------------------------------------------------------  
        [DllImport("M3PosDll.dll", EntryPoint = "SetDefaultLineSpace_POSPrinter", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool SetDefaultLineSpace_POSPrinter();
        //---------------------------------------------------------------------------------  
        [DllImport("M3PosDll.dll", EntryPoint = "FeedPaper_POSPrinter", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool FeedPaper_POSPrinter(Byte n);
        //---------------------------------------------------------------------------------  
        [DllImport("M3PosDll.dll", EntryPoint = "ClockwiseRotation_POSPrinter", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool ClockwiseRotation_POSPrinter(bool enable);
        //---------------------------------------------------------------------------------  
        [DllImport("M3PosDll.dll", EntryPoint = "SetJustification_POSPrinter", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool SetJustification_POSPrinter(Byte n);
        //---------------------------------------------------------------------------------  
        [DllImport("M3PosDll.dll", EntryPoint = "UpsideDownMode_POSPrinter", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool UpsideDownMode_POSPrinter(bool enable);
        //---------------------------------------------------------------------------------  
        [DllImport("M3PosDll.dll", EntryPoint = "WhiteBlackReverseMode_POSPrinter", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool WhiteBlackReverseMode_POSPrinter(bool enable);
        //---------------------------------------------------------------------------------  
        [DllImport("M3PosDll.dll", EntryPoint = "SetHRIFont_POSPrinter", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool SetHRIFont_POSPrinter(Byte n);
        //---------------------------------------------------------------------------------  
        [DllImport("M3PosDll.dll", EntryPoint = "SetHRIPosition_POSPrinter", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool SetHRIPosition_POSPrinter(Byte n);
        //---------------------------------------------------------------------------------  
        [DllImport("M3PosDll.dll", EntryPoint = "SetBarcodeHeight_POSPrinter", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool SetBarcodeHeight_POSPrinter(Byte n);
        //---------------------------------------------------------------------------------  
        [DllImport("M3PosDll.dll", EntryPoint = "SetBarcodeWidth_POSPrinter", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool SetBarcodeWidth_POSPrinter(Byte n);
        //---------------------------------------------------------------------------------  
        [DllImport("M3PosDll.dll", EntryPoint = "PrintBarcode_POSPrinter", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool PrintBarcode_POSPrinter(Byte symbol, [MarshalAs(UnmanagedType.LPArray, ArraySubType = UnmanagedType.I1)]char[] data);

        //export method
        public bool Init_Printer(IntPtr hWnd, string sPortName, UInt32 BaudRate)
        {
            // The port name is marshalled as a string and the baud rate as a 32-bit unsigned
            // value; the native success flag is returned as is.
            return Init_POSPrinter(hWnd, sPortName, BaudRate);
        }
        //---------------------------------------------------------------------------------
        public bool Close_Printer()
        {
            return Close_POSPrinter();
        }
        //---------------------------------------------------------------------------------
        public bool Add_Command_Printer(byte[] cmd, int Length)
        {
            // Only the array reference is passed, and Length tells the native side how many bytes
            // to take, so Length must not exceed cmd.Length.
            return Add_Command(cmd, Length);
        }
        //---------------------------------------------------------------------------------
        public Int32 Save_Spool_Printer(string strData, int FontValue, bool Emphasis)
        {
            return Save_Spool(strData, FontValue, Emphasis);
        }
        //---------------------------------------------------------------------------------
        public bool Print_Spool_Printer(bool bDeleteSpool)
        {
            // The flag is passed as bDeleteSpool, which decides what happens to the collected
            // spool after printing.
            return Print_Spool(bDeleteSpool);
        }
        //---------------------------------------------------------------------------------
        public void Clear_Spool_Printer()
        {
            Clear_Spool();
        }
        //---------------------------------------------------------------------------------
        public IntPtr GetPortHandle_Printer()
        {
            return GetPortHandle();
        }
        //---------------------------------------------------------------------------------
        public string Get_POSError_Printer()
        {
            return Get_POSError();
        }
        //---------------------------------------------------------------------------------
        public Int32 Get_POSStatus_Printer()
        {
            return Get_POSStatus();
        }
        //---------------------------------------------------------------------------------        
        public bool Print_Image_Printer(string strImage, byte size)
        {
            return Print_ImageEx(strImage, size);
        }
        //---------------------------------------------------------------------------------        
        public bool Barcode_Print(BarcodeFont font, Position position, Byte height, BarcodeWidth width, Symbology symbol, String data)
        {
            bool b;

            byte[] cmd = new byte[3];            
            uint i = 0;
            
            cmd[0] = 0x1D; //GS
            cmd[1] = 0x66;
            // Any font other than FONT_A is sent as 1.
            if (BarcodeFont.FONT_A == font)
            {
                cmd[2] = 0x00;
            }
            else //FONT_B
            {
                cmd[2] = 0x01;
            }            
            b = Add_Command(cmd, 3);
            if(!b)
                return false;

            cmd[0] = 0x1D; //GS
            cmd[1] = 0x48;
            // The enum value is written directly as the parameter byte, so POSITION_0 to
            // POSITION_3 become 0 to 3.
            cmd[2] = (byte)position;
            b = Add_Command(cmd, 3);
            if (!b)
                return false;
            cmd[0] = 0x1D; //GS
            cmd[1] = 0x68;
            cmd[2] = height;
            b = Add_Command(cmd, 3);
            if(!b)
                return false;
            cmd[0] = 0x1D; //GS
            cmd[1] = 0x77;
            cmd[2] = (byte)width;
            b = Add_Command(cmd, 3);
            
            // The layout is GS, 0x6B, symbology, then one byte per character and a closing 0x00.
            // For example, "123" gives 7 bytes: 1D 6B m '1' '2' '3' 00.
            cmd = new byte[data.Length+4];
            cmd[0] = 0x1D; //GS
            cmd[1] = 0x6B;
            cmd[2] = (byte)symbol;

            char[] _char = data.ToCharArray();
            for (i = 0; i < data.Length; i++)
            {
                // Each char is narrowed to its low 8 bits, so only characters up to 0xFF are kept
                // as written.
                cmd[i + 3] = (byte)_char[i];                
            }
            cmd[data.Length + 3] = 0x00;
            b = Add_Command(cmd, data.Length+4);
            if(!b)
                return false;

            // The spool is printed with true for bDeleteSpool, so the settings and barcode bytes
            // queued above go out together.
            return Print_Spool(true);
        }
        //---------------------------------------------------------------------------------
        public bool SetRightSpace_Printer(Byte space)
        {
            return SetRightSpace_POSPrinter(space);
        }
        //---------------------------------------------------------------------------------
        public bool HorizontalTab_Printer()
        {
            return HorizontalTab_POSPrinter();
        }
        //---------------------------------------------------------------------------------
        public bool UnderlineMode_Printer(Byte n)
        {
            return UnderlineMode_POSPrinter(n);
        }
        //---------------------------------------------------------------------------------
        public bool SetLineSpace_Printer(Byte space)
        {
            return SetLineSpace_POSPrinter(space);
        }
        //---------------------------------------------------------------------------------
        public bool SetDefaultLineSpace_Printer()
        {
            return SetDefaultLineSpace_POSPrinter();
        }
        //---------------------------------------------------------------------------------
        public bool FeedPaper_Printer(Byte n)
        {
            return FeedPaper_POSPrinter(n);
        }
        //---------------------------------------------------------------------------------
        public bool ClockwiseRotation_Printer(bool enable)
        {
            return ClockwiseRotation_POSPrinter(enable);
        }
        //---------------------------------------------------------------------------------
        public bool SetJustification_Printer(Byte n)
        {
            return SetJustification_POSPrinter(n);
        }
        //---------------------------------------------------------------------------------
        public bool UpsideDownMode_Printer(bool enable)
        {
            return UpsideDownMode_POSPrinter(enable);
        }
        //---------------------------------------------------------------------------------
        public bool WhiteBlackReverseMode_Printer(bool enable)
        {
            return WhiteBlackReverseMode_POSPrinter(enable);
        }
        //---------------------------------------------------------------------------------
        public bool SetHRIFont_Printer(Byte n)
        {
            return SetHRIFont_POSPrinter(n);
        }
        //---------------------------------------------------------------------------------
        public bool SetHRIPosition_Printer(Byte n)
        {
            return SetHRIPosition_POSPrinter(n);
        }
        //---------------------------------------------------------------------------------
        public bool SetBarcodeHeight_Printer(Byte n)
        {
            return SetBarcodeHeight_POSPrinter(n);
        }
        //---------------------------------------------------------------------------------
        public bool SetBarcodeWidth_Printer(Byte n)
        {
            return SetBarcodeWidth_POSPrinter(n);
        }
        //--------------------------------------------------------------------------------
        public bool PrintBarcode_Printer(Byte symbol, String data)
        {
            bool b;

            byte[] cmd = new byte[5];            
            uint i = 0;

            int index = 0;
            byte length = 0;

            // data.Length + 8 leaves room for the 4 header bytes, the 2 prefix bytes and the 3
            // extra bytes added for an odd trailing digit.
            cmd = new byte[data.Length + 8];
            index = 0;
            cmd[index++] = 0x1D; //GS
            cmd[index++] = 0x6B;
            cmd[index++] = (byte)symbol;
            char[] _char = data.ToCharArray();

            // With symbol 73 the string is expected to hold ASCII digits, because each character
            // has 0x30 subtracted from it.
            if(73 == symbol)//EAN-128
            {
                // This count is a placeholder; cmd[3] is overwritten below with the real number of
                // bytes that follow it.
                cmd[index++] = Convert.ToByte(data.Length + 2);
                // The bytes 0x7B 0x43 ("{C") come first in the data, and length counts them as 2.
                cmd[index++] = 0x7b;
                length++;
                cmd[index++] = 0x43;
                length++;
                byte length_remove = 0x30;                
                for(i=0;i<data.Length;i++)
                {
                    if( (i%2)==0 )
                    {
                        // An odd final digit cannot form a pair, so it is sent as "{A" followed by
                        // its ASCII character, which adds 3 bytes.
                        if( (i+1) == data.Length)
                        {
                            cmd[index++] = 0x7b;
                            cmd[index++] = 0x41;
                            cmd[index++] = (byte)_char[i];
                            length += 3;
                        }
                        else
                        {
                            // Stores the first digit of a pair at the current index without
                            // advancing, so the next odd position can combine it with the second
                            // digit.
                            cmd[index] = (byte)((byte)_char[i] - length_remove);                            
                        }
                    }
                    else
                    {
                        // Combines the pair into one byte, tens digit times 10 plus units digit.
                        // For "12345" the packed bytes are 12 and 34, followed by 7B 41 '5'.
                        cmd[index] = (byte)(cmd[index]*10+(byte)((byte)_char[i] - length_remove));
                        index++;
                        length++;
                    }
                }                               
                // For "12345": "{C" is 2, the two pairs are 2, and "{A5" is 3, so length is 7.
                // Add_Command then sends index = 11 bytes, 1D 6B 49 07 7B 43 0C 22 7B 41 35.
                cmd[3] = Convert.ToByte(length);
                b = Add_Command(cmd, index);
            }
            else
            {
                // Convert.ToByte throws OverflowException when the data is longer than 255
                // characters.
                cmd[3] = Convert.ToByte(data.Length);
                for (i = 0; i < data.Length; i++)
                {
                    cmd[i+4] = (byte)_char[i];                
                }
                // Layout is GS, 0x6B, symbol, length, then the characters with no terminator. For
                // example, "AB" gives 1D 6B m 02 41 42.
                b = Add_Command(cmd, data.Length+4);
            }

            if(!b)
                return false;

            return Print_Spool(true);
        }
    }
}
