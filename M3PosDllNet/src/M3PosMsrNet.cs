/*
 * Wraps the magnetic stripe reader functions of M3PosDll.dll and turns its window-message
 * notification into the managed CardReadEvent. Constructing M3PosMsrNet creates a MsrMessageWindow
 * bound to it, plus four StringBuilders, one per track, that the instance owns and reuses for
 * every read. When that window receives WM_MSR_READ_EVENT, its WParam is handled as a bitmask of
 * the tracks that were read and is passed to OnCardReadMsg. That method fetches the text of each
 * flagged track through WDataRead_POSMsr, packs the flags, lengths and text into CardReadArgs, and
 * raises the event synchronously on the thread that runs the message window.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;
using Microsoft.WindowsCE.Forms;

namespace M3PosDllNet
{
    /// <summary>
    /// Per-track flags: OnCardReadMsg sets them from the result bitmask and clears a flag again if
    /// fetching that track fails, so a true value means the text was actually retrieved.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    public struct MSR_READ_CHECK
    {
        public bool track1;
        public bool track2;
        public bool track3;
        public bool jis;
    }

    /// <summary>
    /// Lengths are written by the native read through ref arguments, and they stay 0 for tracks
    /// that were not fetched.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    public struct MSR_READ_LEN
    {
        public UInt32 track1;
        public UInt32 track2;
        public UInt32 track3;
        public UInt32 jis;
    }

    /// <summary>
    /// These strings are snapshots of the shared builders taken when the event is built, so later
    /// reads into the same builders do not change them.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    public struct MSR_READ_DATA
    {
        public string track1;
        public string track2;
        public string track3;
        public string jis;
    }

    public delegate void CardReadDelegate(object sender, CardReadArgs e);

    public class M3PosMsrNet
    {
        //constant definition
        public const int WM_APP = 0x8000;
        /// <summary>
        /// WM_APP is 0x8000, so this message id is 0x8000 + 0x1000 = 0x9000.
        /// </summary>
        public const int WM_MSR_READ_EVENT = (WM_APP + 0x1000);

        /// <summary>
        /// These are request ids for the id argument of WDataRead_POSMsr; OnCardReadMsg uses the
        /// wide-character track ids 0x0A to 0x0D.
        /// </summary>
        public const int MSR_ID_GET_EVENT = 0x00;
        public const int MSR_ID_IS_TRACK1 = 0x01;
        public const int MSR_ID_IS_TRACK2 = 0x02;
        public const int MSR_ID_IS_TRACK3 = 0x03;
        public const int MSR_ID_IS_TRACK4 = 0x04;
        public const int MSR_ID_IS_TRACKS = 0x05;
        public const int MSR_ID_GET_TRACK1 = 0x06;
        public const int MSR_ID_GET_TRACK2 = 0x07;
        public const int MSR_ID_GET_TRACK3 = 0x08;
        public const int MSR_ID_GET_TRACK4 = 0x09;
        public const int MSR_ID_GET_WCH_TRACK1 = 0x0A;
        public const int MSR_ID_GET_WCH_TRACK2 = 0x0B;
        public const int MSR_ID_GET_WCH_TRACK3 = 0x0C;
        public const int MSR_ID_GET_WCH_TRACK4 = 0x0D;
        public const int MSR_ID_GET_DRIVER_INFO = 0x0E;
        public const int MSR_ID_READ_START = 0x10;
        public const int MSR_ID_READ_END = 0x11;

        /// <summary>
        /// Each track has its own bit in the read result. For example, 0x05 means track 1 and track
        /// 3 were read, 0x08 means the fourth track (reported as jis), and 0x00 means nothing was
        /// read.
        /// </summary>
        public const int MSR_READ_NOTRACK = 0x00;
        public const int MSR_READ_TRACK1 = 0x01;
        public const int MSR_READ_TRACK2 = 0x02;
        public const int MSR_READ_TRACK3 = 0x04;
        public const int MSR_READ_TRACK4 = 0x08;

        /// <summary>
        /// The builders are reused for every read event and are not cleared beforehand. A track's
        /// text in ReadData is therefore only current when its ReadCheck flag is true.
        /// </summary>
        public StringBuilder Track1;
        public StringBuilder Track2;
        public StringBuilder Track3;
        public StringBuilder Jis;
        /// <summary>
        /// Holds a reference to the hidden message window so it lives as long as this object; the
        /// window keeps a back-reference in order to call OnCardReadMsg.
        /// </summary>
        private MsrMessageWindow msgWinCall;

        //define
        [DllImport("M3PosDll.dll", EntryPoint = "Init_POSMsr", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool Init_POSMsr();
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "Close_POSMsr", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool Close_POSMsr();
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "ReadMode_POSMsr", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool ReadMode_POSMsr(Boolean bMode);
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "DataRead_POSMsr", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool DataRead_POSMsr(IntPtr lpInBuf, IntPtr lpOutBuf);
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "WDataRead_POSMsr", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool WDataRead_POSMsr(Int32 id, StringBuilder data, ref UInt32 len);
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "GetDriverVersion_POSMsr", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool GetDriverVersion_POSMsr(ref UInt32 version);
        //---------------------------------------------------------------------------------
        [DllImport("M3PosDll.dll", EntryPoint = "GetDriverInfo_POSMsr", CallingConvention = CallingConvention.Cdecl)]
        private static extern bool GetDriverInfo_POSMsr(ref UInt32 info);

        public M3PosMsrNet()
        {
            msgWinCall = new MsrMessageWindow(this);
            
            // 120 is the starting capacity of each builder, which the native call receives as the
            // output buffer.
            Track1 = new StringBuilder(120);
            Track2 = new StringBuilder(120);
            Track3 = new StringBuilder(120);
            Jis = new StringBuilder(120);
        }

        //export method
        public bool Init_Msr()
        {
            return Init_POSMsr();
        }
        //---------------------------------------------------------------------------------
        public bool Close_Msr()
        {
            return Close_POSMsr();
        }
        //---------------------------------------------------------------------------------
        public bool ReadMode_Msr(Boolean bMode)
        {
            return ReadMode_POSMsr(bMode);
        }
        //---------------------------------------------------------------------------------
        public bool DataRead_Msr(IntPtr lpInBuf, IntPtr lpOutBuf)
        {
            return DataRead_POSMsr(lpInBuf, lpOutBuf);
        }
        //---------------------------------------------------------------------------------
        public bool DataRead_Msr(Int32 id, StringBuilder data)
        {
            // The length that the native call writes is discarded, so the caller gets only the
            // text placed into data.
            UInt32 len = 0;
            return WDataRead_POSMsr(id, data, ref len);
        }
        //---------------------------------------------------------------------------------
        public bool GetDriverVersion_Msr(ref UInt32 version)
        {
            return GetDriverVersion_POSMsr(ref version);
        }
        //---------------------------------------------------------------------------------
        public bool GetDriverInfo_Msr(ref UInt32 info)
        {
            return GetDriverInfo_POSMsr(ref info);
        }

        /// <summary>
        /// Raised from OnCardReadMsg on the message window's thread, so handlers that touch the UI
        /// run on that thread.
        /// </summary>
        public event CardReadDelegate CardReadEvent;

        public void OnCardReadMsg(int result)
        {
            MSR_READ_CHECK readcheck;
            readcheck = new MSR_READ_CHECK();

            MSR_READ_LEN readlen;
            readlen = new MSR_READ_LEN();
            readlen.track1 = 0;
            readlen.track2 = 0;
            readlen.track3 = 0;
            readlen.jis = 0;

            MSR_READ_DATA readdata;

            bool resultex;
            // A result of 0 makes Result false. Any nonzero value makes it true, even if a later
            // track fetch fails.
            if (result == MSR_READ_NOTRACK) resultex = false;
            else resultex = true;

            if ((MSR_READ_TRACK1 & result) == MSR_READ_TRACK1) readcheck.track1 = true;
            else readcheck.track1 = false;
            if ((MSR_READ_TRACK2 & result) == MSR_READ_TRACK2) readcheck.track2 = true;
            else readcheck.track2 = false;
            if ((MSR_READ_TRACK3 & result) == MSR_READ_TRACK3) readcheck.track3 = true;
            else readcheck.track3 = false;
            // The fourth track bit (0x08) is reported in the jis field, and its text goes into the
            // Jis builder.
            if ((MSR_READ_TRACK4 & result) == MSR_READ_TRACK4) readcheck.jis = true;
            else readcheck.jis = false;

            if (readcheck.track1)
            {
                // On failure the flag is cleared so ReadCheck reports only the tracks actually
                // fetched, but Result keeps the value computed from the raw mask.
                if (!WDataRead_POSMsr(MSR_ID_GET_WCH_TRACK1, Track1, ref readlen.track1)) readcheck.track1 = false;
            }
            if (readcheck.track2)
            {
                if (!WDataRead_POSMsr(MSR_ID_GET_WCH_TRACK2, Track2, ref readlen.track2)) readcheck.track2 = false;
            }
            if (readcheck.track3)
            {
                if (!WDataRead_POSMsr(MSR_ID_GET_WCH_TRACK3, Track3, ref readlen.track3)) readcheck.track3 = false;
            }

            if (readcheck.jis)
            {
                if (!WDataRead_POSMsr(MSR_ID_GET_WCH_TRACK4, Jis, ref readlen.jis)) readcheck.jis = false;
            }

            // Formatting copies each builder's current contents into its own string, which
            // separates the event data from the reused buffers.
            readdata.track1 = string.Format("{0}", Track1);
            readdata.track2 = string.Format("{0}", Track2);
            readdata.track3 = string.Format("{0}", Track3);
            readdata.jis = string.Format("{0}", Jis);

            CardReadArgs arg = new CardReadArgs(readcheck, readlen,readdata, resultex);
            // With no handlers attached, the tracks are still read into the builders but no event
            // is raised.
            if (CardReadEvent != null) CardReadEvent(this, arg);
        }
    }

    /// <summary>
    /// Read-only package of one read's flags, lengths, text and overall result, built once per
    /// WM_MSR_READ_EVENT.
    /// </summary>
    public class CardReadArgs : EventArgs
    {
        private MSR_READ_CHECK readcheck;
        private MSR_READ_LEN readlen;
        private MSR_READ_DATA readdata;
        private bool result;

        public CardReadArgs(MSR_READ_CHECK readcheck, MSR_READ_LEN readlen,MSR_READ_DATA readdata, bool result)
        {
            this.readcheck = readcheck;
            this.readlen = readlen;
            this.readdata = readdata;
            this.result = result;
        }

        public MSR_READ_CHECK ReadCheck { get { return readcheck; } }
        public MSR_READ_LEN ReadLen { get { return readlen; } }
        public MSR_READ_DATA ReadData { get { return readdata; } }
        public bool Result { get { return result; } }
    }

    /// <summary>
    /// A MessageWindow from Microsoft.WindowsCE.Forms gives the Compact Framework a hidden window
    /// whose WndProc receives native messages.
    /// </summary>
    public class MsrMessageWindow : MessageWindow
    {
        public const int WM_USER = 0x0400;
        private M3PosMsrNet container;

        public MsrMessageWindow(M3PosMsrNet container)
        {
            this.container = container;
        }

        /// <summary>
        /// This constructor leaves container null; M3PosMsrNet uses the other constructor.
        /// </summary>
        public MsrMessageWindow()
        {
        }

        protected override void WndProc(ref Message msg)
        {
            switch (msg.Msg)
            {
                case M3PosMsrNet.WM_MSR_READ_EVENT:
                    // WParam carries the track bitmask described by the MSR_READ_ constants.
                    container.OnCardReadMsg((Int32)msg.WParam);
                    break;
            }
            // Every message, including the handled read event, still reaches the base WndProc for
            // default processing.
            base.WndProc(ref msg);
        }
    }
}
