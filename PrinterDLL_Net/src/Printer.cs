/*
 * Exposes the native PrinterDll.dll functions through P/Invoke as Printer instance methods, which
 * pass arguments straight through and return the native result unchanged. Each constructor creates
 * a hidden MessageHandler window. PrnDef_OpenEx or SetMessageParent hands that window's handle to
 * the native library. When the window receives WM_MSR_GETDATA, ReadMSR fetches four MSR strings
 * and forwards them to the IATPrint form set through ActivatedForm. Static helpers play WAV files
 * asynchronously through coredll's PlaySound.
 */
using System;
using System.Runtime.InteropServices;

namespace PrinterDLL_Net
{
    public class Printer
    {
        public enum FONTSIZE
        {
            LARGE = 0x0E,
            NORMAL = 0x0C,
            SMALL = 0x0F,
            BOLD = 0x1F,
        }

        public enum IMG_ZOOM
        {
            NONE = 0,
            X_AXIS = 1,
            Y_AXIS = 2,
        }

        /// <summary>
        /// The barcode methods take plain int Type and Align arguments, so callers cast these
        /// enums; the numbers reach the native library unchanged.
        /// </summary>
        public enum BARCODE
        {
            UPC_A = 1,
            UPC_E = 2,
            JAN13 = 3,
            JAN8 = 4,
            CODE39 = 5,
            ITF = 6,
            CODEBAR = 7,
            CODE93 = 8,
            CODE128 = 9,
        }

        public enum BARCODE_Align
        {
            LEFT = 0,
            CENTER = 1,
            RIGHT = 2,
        }

        /// <summary>Values for the TextOptions fields.</summary>
        public enum PRNT_FONT { A_SPACE_13x24 = 0 }
        public enum PRNT_EMPHASIZE { EMPHASIZE_ON = 1 }
        public enum PRNT_DOUBLE_HEIGHT { DOUBLE_HEIGHT_OFF = 0, DOUBLE_HEIGHT_ON = 1 }
        public enum PRNT_DOUBLE_WIDTH { DOUBLE_WIDTH_ON = 1 }
        public enum PRNT_JUSTIFICATION { LEFT = 0 }
        public enum PRNT_LINE_FEED { NO_MORE = 0 }

        /// <summary>
        /// Sequential layout marshals the fields in declared order as eight consecutive 32-bit
        /// ints, which the native text-packet functions read through the pointer passed by ref.
        /// Reordering, adding or retyping a field changes that layout.
        /// </summary>
        [StructLayout(LayoutKind.Sequential)]
        public struct TextOptions
        {
            public Int32 bFont_A_B;
            public Int32 bEmphasized;
            public Int32 bDouble_Height;
            public Int32 bDouble_Width;
            public Int32 bUnderline;
            public Int32 nLine_Spacing;
            public Int32 nJustification;
            public Int32 nLineFeed_mm;
        }

        /// <summary>
        /// Hidden Windows CE message window whose Hwnd is the target the native library is given.
        /// Only WM_MSR_GETDATA gets special handling, and every message still reaches base.WndProc
        /// afterwards.
        /// </summary>
        internal class MessageHandler : Microsoft.WindowsCE.Forms.MessageWindow
        {
            public const int WM_USER = 0x0400;
            /// <summary>
            /// WM_USER + 100 = 0x0464. It must equal the id the native side sends, or ReadMSR is
            /// never triggered.
            /// </summary>
            public const int WM_MSR_GETDATA = WM_USER + 100;

            Printer _atlib;
            public MessageHandler(Printer atlib)
            {
                _atlib = atlib;
            }

            protected override void WndProc(ref Microsoft.WindowsCE.Forms.Message m)
            {
                switch (m.Msg)
                {
                    case WM_MSR_GETDATA:
                        // This runs on the thread that pumps this window's messages, so the form's
                        // GetMSRData callback runs on that thread too.
                        _atlib.ReadMSR();
                        break;

                }
                base.WndProc(ref m);
            }
        }

        /// <summary>
        /// SetLastError = true on these imports lets callers read the native error code with
        /// Marshal.GetLastWin32Error after a failed call.
        /// </summary>
        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_OpenEx", SetLastError = true)]
        internal static extern bool _PrnDef_OpenEx(IntPtr hWnd);

        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_TestPrint", SetLastError = true)]
        internal static extern bool _PrnDef_TestPrint();

        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_Close", SetLastError = true)]
        internal static extern bool _Printer_Close();

        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_CurrentMax421", SetLastError = true)]
        internal static extern bool _PrnDef_CurrentMax421(int Speed, int StrobeDensity, int nStrobe);

        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_ImageSend", SetLastError = true)]
        internal static extern bool _PrnDef_ImageSend(string filename);

        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_ImageSetOption", SetLastError = true)]
        internal static extern bool _PrnDef_ImageSetOption(int Offset, int type);

        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_PrintAndWaitComplete", SetLastError = true)]
        internal static extern int _PrnDef_PrintAndWaitComplete(int nSec);

        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_TextPacketSetup", SetLastError = true)]
        internal static extern bool _PrnDef_TextPacketSetup(ref TextOptions TXT_Option);

        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_TextPacketSetOptions", SetLastError = true)]
        internal static extern bool _PrnDef_TextPacketSetOptions(ref TextOptions TXT_Option);

        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_TextPacketAddString", SetLastError = true)]
        internal static extern bool _PrnDef_TextPacketAddString(string szData);

        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_TextPacketSend", SetLastError = true)]
        internal static extern bool _PrnDef_TextPacketSend();

        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_LineFeed", SetLastError = true)]
        internal static extern bool _PrnDef_LineFeed(int LFeed);

        /// <summary>
        /// This is the only import that declares CharSet.Unicode, so the four strings are
        /// marshalled as wide strings. ReadMSR reads back whatever the native call leaves in them.
        /// </summary>
        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_GetMSRData", SetLastError = true, CharSet = CharSet.Unicode)]
        internal static extern bool _PrnDef_GetMSRData(string MsrData1, string MsrData2, string MsrData3, string MsrJIS4);

        /// <summary>
        /// Takes raw bytes plus an explicit length rather than a string; PrnDef_BarcodeSend builds
        /// the byte array.
        /// </summary>
        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_BarcodeSend", SetLastError = true)]
        internal static extern bool _PrnDef_BarcodeSend(byte[] Data, int Length, int Type, int Align, int Thick, int Height);

        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_PowerSet", SetLastError = true)]
        internal static extern bool _PrnDef_PowerSet(bool bOn);

        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_PowerGet", SetLastError = true)]
        internal static extern bool _PrnDef_PowerGet();

        [DllImport("PrinterDll.dll", EntryPoint = "SetMessageParent", SetLastError = true)]
        internal static extern bool _SetMessageParent(IntPtr hWnd);

        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_SdkDllVersion", SetLastError = true)]
        internal static extern int _PrnDef_SdkDllVersion();

        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_BarcodeSendStr", SetLastError = true)]
        internal static extern bool _PrnDef_BarcodeSendStr(string Data, int Type, int Align, int Thick, int Height);

        [DllImport("PrinterDll.dll", EntryPoint = "PrnDef_BarTextOffset", SetLastError = true)]
        internal static extern int _PrnDef_BarTextOffset(int nOffset);


        /// <summary>
        /// Stays null until ActivatedForm is assigned. While it is null, ReadMSR does nothing and
        /// MSR messages are effectively dropped.
        /// </summary>
        IATPrint actForm;
        internal MessageHandler MsgHandler;
        /// <summary>
        /// Write-only property. The cast throws InvalidCastException for an object that does not
        /// implement IATPrint; null is accepted and disables the callback.
        /// </summary>
        public object ActivatedForm
        {
            set
            {
                actForm = (IATPrint)value; 
            }
        }

        /// <summary>
        /// The handler window exists before the form is stored, so its Hwnd is already valid for
        /// PrnDef_OpenEx.
        /// </summary>
        public Printer(object Form)
        {
            MsgHandler = new MessageHandler(this);
            ActivatedForm = Form;
        }

        /// <summary>
        /// No form is attached here, so MSR data is ignored until ActivatedForm is set.
        /// </summary>
        public Printer()
        {
            MsgHandler = new MessageHandler(this);
        }

        public bool TestPrint()
        {
            return _PrnDef_TestPrint();
        }
        /// <summary>
        /// Gives the native library the hidden window's handle, which is where WM_MSR_GETDATA
        /// arrives.
        /// </summary>
        public bool PrnDef_OpenEx()
        {
            return _PrnDef_OpenEx(MsgHandler.Hwnd);
        }

        public bool Printer_Close()
        {
            return _Printer_Close();
        }

        public bool PrnDef_CurrentMax421(int Speed, int StrobeDensity, int nStrobe)
        {
            return _PrnDef_CurrentMax421(Speed, StrobeDensity, nStrobe);
        }

        public bool PrnDef_ImageSend(string filename)
        {
            return _PrnDef_ImageSend(filename);
        }

        public bool PrnDef_ImageSetOption(int Offset, int type)
        {
            return _PrnDef_ImageSetOption(Offset, type);
        }

        /// <summary>
        /// Unlike most wrappers this returns the native int as is. Its meaning is left to the
        /// caller.
        /// </summary>
        public int PrnDef_PrintAndWaitComplete(int nSec)
        {
            return _PrnDef_PrintAndWaitComplete(nSec);
        }

        /// <summary>
        /// The struct goes by ref, so the native code receives a pointer, and anything it writes
        /// into the fields is visible to the caller afterwards.
        /// </summary>
        public bool PrnDef_TextPacketSetup(ref TextOptions TXT_Option)
        {
            return _PrnDef_TextPacketSetup(ref TXT_Option);
        }

        public bool PrnDef_TextPacketSetOptions(ref TextOptions TXT_Option)
        {
            return _PrnDef_TextPacketSetOptions(ref TXT_Option);
        }

        public bool PrnDef_TextPacketAddString(string Data)
        {
            return _PrnDef_TextPacketAddString(Data);
        }

        public bool PrnDef_TextPacketSend()
        {
            return _PrnDef_TextPacketSend();
        }

        public bool PrnDef_LineFeed(int LineFeed)
        {
            return _PrnDef_LineFeed(LineFeed);
        }

        public bool PrnDef_BarcodeSendStr(string Data, int Type, int Align, int Thick, int Height)
        {
            return _PrnDef_BarcodeSendStr(Data, Type,Align,Thick,Height);
        }


        /// <summary>
        /// Each char is truncated to its low 8 bits: 'A' (0x41) stays 0x41, but U+0100 becomes
        /// 0x00. Length is forwarded as given, independent of Data.Length, and a null Data throws
        /// NullReferenceException.
        /// </summary>
        public bool PrnDef_BarcodeSend(string Data, int Length, int Type, int Align, int Thick, int Height)
        {
            byte[] data2 = new byte[Data.Length];

            for (int i = 0; i < Data.Length; i++) data2[i] = (byte)Data[i];

            return _PrnDef_BarcodeSend(data2, Length, Type, Align, Thick, Height);
        }

        public bool PrnDef_PowerSet(bool bOn)
        {
            return _PrnDef_PowerSet(bOn);
        }

        public bool PrnDef_PowerGet()
        {
            return _PrnDef_PowerGet();
        }

        /// <summary>
        /// Registers the same hidden-window handle as PrnDef_OpenEx, through a separate native
        /// entry point.
        /// </summary>
        public bool SetMessageParent()
        {
            return _SetMessageParent(MsgHandler.Hwnd);
        }

         public int PrnDef_SdkDllVersion()
        {
            return _PrnDef_SdkDllVersion();
        }

        public int PrnDef_BarTextOffset(int  nOffset )
        {
            return _PrnDef_BarTextOffset(  nOffset );
        }


        /// <summary>
        /// Called only from MessageHandler.WndProc. Each string comes back cut at its first NUL;
        /// for example, a buffer holding "1234" followed by NULs gives IndexOf = 4 and the string
        /// "1234". If the native side fills all 200 chars with no NUL, IndexOf returns -1 and
        /// Substring throws ArgumentOutOfRangeException.
        /// </summary>
        private void ReadMSR()
        {
            if (actForm != null)
            {
                // Each buffer is 200 NUL chars, so any unused tail still holds a NUL at which the
                // trimming below can cut.
                string MSR1 = new string((char)0, 200);
                string MSR2 = new string((char)0, 200);
                string MSR3 = new string((char)0, 200);
                string MSRJIS4 = new string((char)0, 200);

                // The bool result is not checked here; the callback runs with whatever text
                // precedes the first NUL, which is "" if nothing was written.
                _PrnDef_GetMSRData(MSR1, MSR2, MSR3, MSRJIS4);

                actForm.GetMSRData(MSR1.Substring(0, MSR1.IndexOf('\0')),
                    MSR2.Substring(0, MSR2.IndexOf('\0')),
                    MSR3.Substring(0, MSR3.IndexOf('\0')),
                    MSRJIS4.Substring(0, MSRJIS4.IndexOf('\0')));
            }
        }
        /// <summary>
        /// Windows CE PlaySound from coredll.dll. Its int result is discarded by every wrapper
        /// below.
        /// </summary>
        [DllImport("coredll.dll", EntryPoint = "PlaySound")]
        private static extern int PlaySound(string szSound, IntPtr hModule, int flags);

        // Declare enum for flags
        private enum PlaySoundFlags : int
        {
            SND_SYNC = 0x0000,
            SND_ASYNC = 0x0001,
            SND_NODEFAULT = 0x0002,
            SND_MEMORY = 0x0004,
            SND_LOOP = 0x0008,
            SND_NOSTOP = 0x0010,
            SND_NOWAIT = 0x00002000,
            SND_ALIAS = 0x00010000,
            SND_ALIAS_ID = 0x00110000,
            SND_FILENAME = 0x00020000,
            SND_RESOURCE = 0x00040004

        }

        /// <summary>
        /// SND_ASYNC returns at once, SND_NOSTOP leaves a sound that is already playing alone, and
        /// SND_FILENAME treats the string as a file path. Combined, the flags are 0x00020011.
        /// </summary>
        public static void PlaySound(string fileName)
        {
            PlaySound(fileName, System.IntPtr.Zero, (Int32)(PlaySoundFlags.SND_ASYNC | PlaySoundFlags.SND_NOSTOP | PlaySoundFlags.SND_FILENAME));
        }
        public static void PlaySuccess()
        {
            // Fixed path under \Windows. Because SND_NODEFAULT is not set, a missing file lets the
            // system default sound play instead.
            PlaySound("\\Windows\\Success.wav", System.IntPtr.Zero, (Int32)(PlaySoundFlags.SND_ASYNC | PlaySoundFlags.SND_NOSTOP | PlaySoundFlags.SND_FILENAME));
        }

        public static void PlayFail()
        {
            // Same flags as PlaySuccess; only the file path differs.
            PlaySound("\\Windows\\fail.wav", System.IntPtr.Zero, (Int32)(PlaySoundFlags.SND_ASYNC | PlaySoundFlags.SND_NOSTOP | PlaySoundFlags.SND_FILENAME));
        }
    }
}
