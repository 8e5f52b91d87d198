/* Stand-in for PrinterDll.dll, the AT970 belt printer with card reader used by 005_PrinterDLLNet.
   A text packet is printed to STUB_PRINT_FILE when sent; the printer is on, ready and has paper.
   Opening it swipes the card in STUB_MSR_TRACK2 (when set): WM_MSR_GETDATA is posted to the window
   given, and PrnDef_GetMSRData then fills the track buffers as wide strings (the buffers are the
   caller's strings, which Mono hands over in place only when marshalled as Unicode). */
#include "stub.h"
#include <string.h>

#define WM_MSR_GETDATA (0x400 + 100)

static spool sp;
static int power = 1;
static intptr_t hwnd;

EXPORT int PrnDef_OpenEx(intptr_t wnd)
{
    hwnd = wnd;
    if (track2()) post(hwnd, WM_MSR_GETDATA, 0, 0);
    return 1;
}
EXPORT int SetMessageParent(intptr_t wnd) { hwnd = wnd; return 1; }
EXPORT int PrnDef_Close(void) { sp.n = 0; return 1; }
EXPORT int PrnDef_TestPrint(void)
{
    static const char t[] = "AT970 TEST PRINT\n";
    prn_feed((const unsigned char *)t, sizeof t - 1);
    return 1;
}
EXPORT int PrnDef_CurrentMax421(int speed, int strobeDensity, int strobe) { return 1; }
EXPORT int PrnDef_ImageSend(const char *file) { return prn_bitmap(file); }
EXPORT int PrnDef_ImageSetOption(int offset, int type) { return 1; }
EXPORT int PrnDef_PrintAndWaitComplete(int seconds) { return 0; } /* 1 no paper, 2/3 timeouts */
EXPORT int PrnDef_TextPacketSetup(void *options) { sp.n = 0; return 1; }
EXPORT int PrnDef_TextPacketSetOptions(void *options) { return 1; }
EXPORT int PrnDef_TextPacketAddString(const char *data) { spool_str(&sp, data); return 1; }
EXPORT int PrnDef_TextPacketSend(void) { spool_print(&sp, 1); return 1; }
EXPORT int PrnDef_LineFeed(int lines)
{
    while (lines-- > 0) prn_feed((const unsigned char *)"\n", 1);
    return 1;
}

/* each buffer holds 200 characters */
EXPORT int PrnDef_GetMSRData(uint16_t *track1, uint16_t *track2_, uint16_t *track3, uint16_t *jis)
{
    const char *t = track2();
    put_wide(track1, "", 100);
    put_wide(track2_, t, 100);
    put_wide(track3, "", 100);
    put_wide(jis, "", 100);
    return t != NULL;
}

EXPORT int PrnDef_BarcodeSend(const unsigned char *data, int length, int type, int align, int thick, int height)
{
    prn_barcode(data, length);
    return 1;
}
EXPORT int PrnDef_BarcodeSendStr(const char *data, int type, int align, int thick, int height)
{
    prn_barcode((const unsigned char *)data, data ? strlen(data) : 0);
    return 1;
}
EXPORT int PrnDef_PowerSet(int on) { power = on; return 1; }
EXPORT int PrnDef_PowerGet(void) { return power; }
EXPORT int PrnDef_SdkDllVersion(void) { return 100; }
EXPORT int PrnDef_BarTextOffset(int offset) { return 1; }
