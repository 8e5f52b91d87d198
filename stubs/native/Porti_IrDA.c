/* Stand-in for Porti_IrDA.dll, the Woosim Porti printer driver (modWoosim.vb). Commands and text
   are spooled and printed to STUB_PRINT_FILE by PrintSpool; the printer is always ready with paper.
   CardRead has no caller and its declaration gives no buffer or window to deliver a card to, so
   no card is read. */
#include "stub.h"

static spool sp;

EXPORT int InitPrinter(const char *port, int baudRate, int protocol) { return 1; }
EXPORT int ControlCommand(const unsigned char *cmd, int length) { spool_add(&sp, cmd, length); return length; }
/* returns the bytes spooled so far */
EXPORT int SaveSpool(const char *data, int font, int emphasis) { spool_str(&sp, data); return (int)sp.n; }
/* returns the bytes printed */
EXPORT int PrintSpool(int deleteSpool) { return (int)spool_print(&sp, deleteSpool); }
EXPORT void CardRead(int track2only) {}
EXPORT void CardCancel(void) {}
EXPORT int ClosePrinter(void) { sp.n = 0; return 1; }
EXPORT int Close_Printer(void) { return ClosePrinter(); }
