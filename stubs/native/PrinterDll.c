/* Stand-in for PrinterDll.dll, the AT970 belt printer with card reader used by PrinterDLL_Net.
   A text packet is printed to STUB_PRINT_FILE when sent; the printer is on, ready and has paper.
   While it is open a card is swiped whenever the file named by STUB_MSR_SWIPE appears: a thread
   started at the first open reads track 2 from it (';' and '?' optional) and removes it, then
   WM_MSR_GETDATA is posted to the window given, and PrnDef_GetMSRData fills the track buffers as wide
   strings (the buffers are the caller's strings, which Mono hands over in place only when marshalled
   as Unicode). */
#include "stub.h"
#include <pthread.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

#define WM_MSR_GETDATA (0x400 + 100)

static spool sp;
static int power = 1;
static volatile intptr_t hwnd;
static char path[300], swiped[128];

/* posts from a thread of its own that ends, so that the program's runtime does not keep (and wait for)
   the watcher as one of its threads */
static void *deliver(void *arg)
{
    post(hwnd, WM_MSR_GETDATA, 0, 0);
    return NULL;
}

static void *watch(void *arg)
{
    for (;; usleep(100000)) {
        char b[128];
        size_t n, i, k = 0;
        pthread_t t;
        FILE *f = hwnd ? fopen(path, "r") : NULL;
        if (!f) continue;
        n = fread(b, 1, sizeof b, f);
        fclose(f);
        if (!n) continue; /* still being written */
        for (i = 0; i < n && k < sizeof swiped - 1; i++)
            if (!strchr(";?\r\n ", b[i])) swiped[k++] = b[i];
        swiped[k] = 0;
        unlink(path);
        if (!pthread_create(&t, NULL, deliver, NULL)) pthread_join(t, NULL);
    }
    return NULL;
}

EXPORT int PrnDef_OpenEx(intptr_t wnd)
{
    static pthread_t t;
    const char *f = getenv("STUB_MSR_SWIPE");
    hwnd = wnd;
    if (!t && f && *f) {
        snprintf(path, sizeof path, "%s", f);
        pthread_create(&t, NULL, watch, NULL);
    }
    return 1;
}
EXPORT int SetMessageParent(intptr_t wnd) { hwnd = wnd; return 1; }
EXPORT int PrnDef_Close(void) { sp.n = 0; hwnd = 0; return 1; }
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
    put_wide(track1, "", 100);
    put_wide(track2_, swiped, 100);
    put_wide(track3, "", 100);
    put_wide(jis, "", 100);
    return swiped[0] != 0;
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
