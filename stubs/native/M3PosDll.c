/* Stand-in for M3PosDll.dll, the M3 terminal's printer, card reader (MSR), RFID and IC card driver
   used by M3PosDllNet. The printer prints its spool to STUB_PRINT_FILE and is always ready with
   paper. Turning the card reader on swipes the card in STUB_MSR_TRACK2 (when set): the reader's
   WM_MSR_READ_EVENT is posted to HWND_BROADCAST, as no window is given to the reader. RFID and IC
   card readers never find a card. */
#include "stub.h"
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define OK(name, params) EXPORT int name params { return 1; }

static spool sp;
static int open_;

/* printer */
EXPORT int Init_POSPrinter(intptr_t hwnd, const char *port, uint32_t baud) { return open_ = 1; }
EXPORT int Close_POSPrinter(void) { open_ = 0; sp.n = 0; return 1; }
EXPORT int Add_Command(const unsigned char *cmd, int length) { spool_add(&sp, cmd, length); return 1; }
EXPORT int Save_Spool(const char *data, int font, int emphasis) { spool_str(&sp, data); return (int)sp.n; }
EXPORT int Print_Spool(int deleteSpool) { spool_print(&sp, deleteSpool); return 1; }
EXPORT void Clear_Spool(void) { sp.n = 0; }
EXPORT intptr_t GetPortHandle(void) { return open_; }
/* Mono frees a returned string, so each is a fresh copy */
EXPORT char *Get_POSError(void) { return strdup(""); }
EXPORT int Get_POSStatus(void) { return 0; }
EXPORT char *Get_Version(void) { return strdup("M3PosDll stand-in"); }
EXPORT char *Get_PrinterDefaultPortName(void) { return strdup("COM7:"); }
EXPORT uint32_t Get_PrinterDefaultBaudRate(void) { return 57600; }
EXPORT int Print_ImageEx(const char *image, unsigned char scale) { return prn_bitmap(image); }
EXPORT int HorizontalTab_POSPrinter(void) { spool_add(&sp, "\t", 1); return 1; }
OK(SetRightSpace_POSPrinter, (unsigned char space))
OK(UnderlineMode_POSPrinter, (unsigned char n))
OK(SetLineSpace_POSPrinter, (unsigned char space))
OK(SetDefaultLineSpace_POSPrinter, (void))
OK(FeedPaper_POSPrinter, (unsigned char n))
OK(ClockwiseRotation_POSPrinter, (int enable))
OK(SetJustification_POSPrinter, (unsigned char n))
OK(UpsideDownMode_POSPrinter, (int enable))
OK(WhiteBlackReverseMode_POSPrinter, (int enable))
OK(SetHRIFont_POSPrinter, (unsigned char n))
OK(SetHRIPosition_POSPrinter, (unsigned char n))
OK(SetBarcodeHeight_POSPrinter, (unsigned char n))
OK(SetBarcodeWidth_POSPrinter, (unsigned char n))

/* data is a char[] cut to bytes with no length: the printable run is the barcode */
EXPORT int PrintBarcode_POSPrinter(unsigned char symbol, const unsigned char *data)
{
    size_t n = 0;
    while (data && n < 255 && data[n] >= 0x20 && data[n] < 0x7f) n++;
    prn_barcode(data, n);
    return 1;
}

/* card reader */
#define WM_MSR_READ_EVENT 0x9000
#define MSR_ID_IS_TRACK2 0x02
#define MSR_ID_GET_TRACK2 0x07
#define MSR_ID_GET_WCH_TRACK2 0x0B
#define MSR_READ_TRACK2 0x02

static char swiped[120];

OK(Init_POSMsr, (void))
EXPORT int Close_POSMsr(void) { swiped[0] = 0; return 1; }

EXPORT int ReadMode_POSMsr(int on)
{
    if (on && track2()) {
        snprintf(swiped, sizeof swiped, ";%s?", track2());
        post(0xFFFF, WM_MSR_READ_EVENT, MSR_READ_TRACK2, 0);
    }
    return 1;
}

/* the track as read from the card, start and end sentinel included; data holds 120 characters */
EXPORT int WDataRead_POSMsr(int id, char *data, uint32_t *len)
{
    if (id == MSR_ID_IS_TRACK2) return swiped[0] != 0;
    if ((id != MSR_ID_GET_TRACK2 && id != MSR_ID_GET_WCH_TRACK2) || !swiped[0]) return 0;
    snprintf(data, 120, "%s", swiped);
    *len = strlen(data);
    return 1;
}

/* lpInBuf holds the id, lpOutBuf receives the text */
EXPORT int DataRead_POSMsr(const int *in, char *outbuf)
{
    uint32_t len;
    return WDataRead_POSMsr(*in, outbuf, &len);
}

EXPORT int GetDriverVersion_POSMsr(uint32_t *version) { *version = 0x100; return 1; }
EXPORT int GetDriverInfo_POSMsr(uint32_t *info) { *info = 0; return 1; }

/* RFID: no card is ever presented, so WM_DISP_CARD is never posted */
OK(Init_POSRfid, (void))
OK(Close_POSRfid, (void))
OK(ReadMode_POSRfid, (int on, intptr_t hwnd))

/* IC card: the port opens, there is no SAM and no card */
OK(OpenPort_POSICCard, (int port, intptr_t hwnd))
EXPORT void ClosePort_POSICCard(void) {}
EXPORT int SamCheck_POSICCard(unsigned char index) { return 0; }
OK(SamPowerOff_POSICCard, (unsigned char index))
EXPORT int ICCardTest_POSICCard(void) { return 0; }
