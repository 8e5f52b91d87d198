/* Stand-in for MSR_DLL.dll, the STM card reader driver (modSTMCardReader.vb). Once the reader is
   open on a window, the card in STUB_MSR_TRACK2 (when set) is swiped: WM_CARD_TRACK_2_RECEIVE is
   posted to that window and the read calls return track 2 as "<data>?" ETX. Results are
   CARDREADER_OK (2000) or CARDREADER_ERROR_SERIAL_DATA (2013). */
#include "stub.h"
#include <stdio.h>
#include <string.h>

#define CARDREADER_OK 2000
#define CARDREADER_ERROR_SERIAL_DATA 2013
#define GET_ALL 1
#define GET_TRK2 2
#define WM_CARD_TRACK_2_RECEIVE (0x400 + 255)

static intptr_t hwnd;
static int posted;
static char swiped[128];

static void swipe(void)
{
    if (posted || !hwnd || !track2()) return;
    snprintf(swiped, sizeof swiped, "%s?\003", track2());
    posted = 1;
    post(hwnd, WM_CARD_TRACK_2_RECEIVE, 0, 0);
}

static const char *data(int type) { return (type == GET_TRK2 || type == GET_ALL) && swiped[0] ? swiped : NULL; }

EXPORT int CardOpen(intptr_t wnd) { hwnd = wnd; swipe(); return CARDREADER_OK; }
EXPORT int CardSetHwnd(int wnd) { hwnd = wnd; swipe(); return CARDREADER_OK; }
EXPORT int CardClose(void) { hwnd = 0; posted = 0; swiped[0] = 0; return CARDREADER_OK; }

EXPORT int CardReadString(int type, char *buf, int length)
{
    if (buf && length > 0) snprintf(buf, length, "%s", data(type) ? data(type) : "");
    return data(type) ? CARDREADER_OK : CARDREADER_ERROR_SERIAL_DATA;
}
EXPORT int CardRead(int type, char *buf, int length) { return CardReadString(type, buf, length); }
EXPORT int CardReadVB(int type) { return data(type) ? (int)strlen(data(type)) : 0; }
EXPORT int CardRemoveTrkData(void) { swiped[0] = 0; return CARDREADER_OK; }
EXPORT int CardSetBeep(int beep) { return CARDREADER_OK; }
EXPORT int CardDataReady(void) { return swiped[0] != 0; }
EXPORT int CardTrackOnOff(int track1, int track2on, int track3) { return CARDREADER_OK; }

/* wide buffers (wchar *): track 2 without the ETX */
EXPORT int MSRMW_GetData(uint16_t *t1, uint16_t *t2, uint16_t *t3)
{
    char t[128];
    snprintf(t, sizeof t, "%s", swiped);
    t[strcspn(t, "\003")] = 0;
    put_wide(t1, "", 100);
    put_wide(t2, t, 100);
    put_wide(t3, "", 100);
    return swiped[0] ? CARDREADER_OK : CARDREADER_ERROR_SERIAL_DATA;
}
