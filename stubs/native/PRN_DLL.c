/* Stand-in for PRN_DLL.dll, the STM7100 printer driver (modSTM7100Prt.vb). Text is printed to
   STUB_PRINT_FILE as it is sent; the printer is always ready with paper. Results are PRINTER_OK
   (999) or PRINTER_ERROR (1000). */
#include "stub.h"
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

#define PRINTER_OK 999
#define PRINTER_ERROR 1000
#define OK(name, params) EXPORT int name params { return PRINTER_OK; }

static char *image;

static void print_str(const char *utf8)
{
    spool s = {0};
    spool_str(&s, utf8);
    spool_print(&s, 1);
    free(s.p);
}

OK(PrinterOpen, (void))
OK(PrinterClose, (void))
OK(PrinterWaitComplete, (void))
EXPORT int PrinterPrint(const char *data) { print_str(data); return PRINTER_OK; }
EXPORT int PrinterLineFeed(int n)
{
    while (n-- > 0) print_str("\n");
    return PRINTER_OK;
}
EXPORT int PrinterTab(int n)
{
    while (n-- > 0) print_str("\t");
    return PRINTER_OK;
}
OK(PrinterSetFont, (int mode, int bold, int height, int width, int under))
OK(PrinterSetFontSize, (int width, int height))
OK(PrinterSetInvert, (int on))
OK(PrinterSetFlip, (int on))
OK(PrinterSetRotate, (int on))
OK(PrinterSetUnderLine, (int kind))
OK(PrinterSetBold, (int bold))
OK(PrinterSetAlign, (int mode))
OK(PrinterSetSpacingLine, (int lines))
OK(PrinterSetBarcodeText, (int val))
OK(PrinterSetBarCodeHeight, (int height))
OK(PrinterSetBarCodeWidth, (int width))
OK(PrinterSetLeftMargin, (int val))
OK(PrinterSetBlackMark, (int mode))
OK(PrinterSkipMark, (int feed))
OK(PrinterSetFontLang, (int mode))

EXPORT int PrinterBarcodeW(int system, int length, const char *barcode)
{
    prn_barcode((const unsigned char *)barcode, barcode ? strlen(barcode) : 0);
    return PRINTER_OK;
}
EXPORT int PrinterBarcodeS(int system, const char *barcode) { return PrinterBarcodeW(system, 0, barcode); }

/* the file is checked when loaded and marked as printed by PrinterImage */
EXPORT int PrinterLoadImageFile(const char *file)
{
    char *p = win_path(file);
    free(image);
    image = NULL;
    if (p && access(p, R_OK) == 0) image = strdup(file);
    free(p);
    return image ? PRINTER_OK : PRINTER_ERROR;
}
EXPORT int PrinterCloseImageFile(void)
{
    free(image);
    image = NULL;
    return PRINTER_OK;
}
EXPORT int PrinterImage(int mode) { return image && prn_bitmap(image) ? PRINTER_OK : PRINTER_ERROR; }
