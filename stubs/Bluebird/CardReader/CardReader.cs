// Stand-in for the Bluebird terminal SDK's magnetic card reader (Bluebird.BIP.CardReader), with only
// the members the project calls. Open/Close/IsOpened track the port. StartAsyncReadData swipes the
// card in STUB_MSR_TRACK2 (when set; ';' and '?' sentinels optional) once: the callback gets the
// reader's data, STX "2", two digits of length, the track text, "?" and ETX. It is delivered through
// the SynchronizationContext of the thread that started the read (a form's UI thread), else on a
// worker thread. StopAsyncReadData cancels a swipe not yet delivered. Without the variable no card comes.
using System;
using System.Threading;

namespace Bluebird.BIP.CardReader
{
    public delegate void CardReaderCallbackFunc(uint arg, string data);

    public class CardReader
    {
        private static int serial;
        private bool opened;
        private volatile int reading;   // id of the running read, 0 when stopped

        public bool Open(int port)
        {
            if (opened) return false;
            opened = true;
            return true;
        }

        public bool IsOpened() { return opened; }

        public bool Close()
        {
            if (!opened) return false;
            StopAsyncReadData();
            opened = false;
            return true;
        }

        public bool StartAsyncReadData(CardReaderCallbackFunc callback, uint arg)
        {
            if (!opened || callback == null) return false;
            int id = Interlocked.Increment(ref serial);
            reading = id;
            string t = (Environment.GetEnvironmentVariable("STUB_MSR_TRACK2") ?? "").Trim().Trim(';', '?');
            if (t.Length == 0) return true;
            string data = "\x02" + "2" + Math.Min(t.Length, 99).ToString("D2") + t + "?\x03";
            SendOrPostCallback deliver = s => { if (reading == id) callback(arg, data); };
            SynchronizationContext ctx = SynchronizationContext.Current;
            if (ctx != null) ctx.Post(deliver, null);
            else ThreadPool.QueueUserWorkItem(s => deliver(s));
            return true;
        }

        public bool StopAsyncReadData()
        {
            reading = 0;
            return true;
        }
    }
}
