// Stand-in for Microsoft.WindowsCE.Forms (the .NET Compact Framework's Windows CE forms library):
// InputPanel, MessageWindow and Message, with only the members that the project calls.
// A MessageWindow has a real handle; a native device stand-in posts a message to that handle
// through coredll's PostMessageW, and the message reaches WndProc on the thread that made the window.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Microsoft.WindowsCE.Forms
{
    /// <summary>The soft input panel (on-screen keyboard); here only its shown/hidden state.</summary>
    public class InputPanel : Component
    {
        private bool enabled;

        public event EventHandler EnabledChanged;

        public bool Enabled
        {
            get { return enabled; }
            set
            {
                if (enabled == value) return;
                enabled = value;
                if (EnabledChanged != null) EnabledChanged(this, EventArgs.Empty);
            }
        }
    }

    public struct Message
    {
        public IntPtr HWnd;
        public int Msg;
        public IntPtr WParam;
        public IntPtr LParam;
        public IntPtr Result;

        public static Message Create(IntPtr hWnd, int msg, IntPtr wparam, IntPtr lparam)
        {
            Message m = new Message();
            m.HWnd = hWnd; m.Msg = msg; m.WParam = wparam; m.LParam = lparam;
            return m;
        }
    }

    /// <summary>A hidden window that receives the messages posted to its handle.</summary>
    public class MessageWindow : IDisposable
    {
        private delegate void PostCallback(IntPtr hWnd, int msg, IntPtr wParam, IntPtr lParam);

        [DllImport("coredll.dll")]
        private static extern void StubSetPostCallback(PostCallback callback);

        private static readonly Dictionary<IntPtr, MessageWindow> windows = new Dictionary<IntPtr, MessageWindow>();
        private static PostCallback callback;
        private readonly Control control;

        public MessageWindow()
        {
            control = new Control();
            control.CreateControl();
            IntPtr handle = control.Handle;
            lock (windows)
            {
                windows[handle] = this;
                if (callback == null)
                {
                    callback = Deliver;
                    try { StubSetPostCallback(callback); }
                    catch (DllNotFoundException) { }
                    catch (EntryPointNotFoundException) { }
                }
            }
        }

        public IntPtr Hwnd { get { return control.Handle; } }

        protected virtual void WndProc(ref Message m) { }

        private static readonly IntPtr Broadcast = new IntPtr(0xFFFF);

        /// <summary>Posts to the window of that handle, or to every window for HWND_BROADCAST.</summary>
        private static void Deliver(IntPtr hWnd, int msg, IntPtr wParam, IntPtr lParam)
        {
            List<MessageWindow> targets = new List<MessageWindow>();
            lock (windows)
            {
                MessageWindow target;
                if (hWnd == Broadcast) targets.AddRange(windows.Values);
                else if (windows.TryGetValue(hWnd, out target)) targets.Add(target);
            }
            foreach (MessageWindow target in targets)
            {
                MessageWindow t = target;
                Message m = Message.Create(t.control.Handle, msg, wParam, lParam);
                t.control.BeginInvoke(new MethodInvoker(delegate { t.WndProc(ref m); }));
            }
        }

        public void Dispose()
        {
            lock (windows) { windows.Remove(control.Handle); }
            control.Dispose();
        }
    }
}
