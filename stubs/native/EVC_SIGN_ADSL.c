/* Stand-in for EVC_SIGN_ADSL.dll (RequestApproval2, FrmCard*.vb and FrmOption.5.vb), the KSNET card
   VAN link. It contacts nothing and declines every request (card approval, cancel, cash receipt,
   terminal check); only a test's own call to StubSetVanApproval(1) makes it approve. The reply
   format is in stub.c (van_reply). */
#include "stub.h"

static int approve;

/* test only */
EXPORT void StubSetVanApproval(int on) { approve = on; }

/* returns the reply length, or -1 for a request it cannot read */
EXPORT int RequestApproval2(const unsigned char *workingDir, const unsigned char *addr, int port, int media,
                            const unsigned char *request, int requestLen, unsigned char *reply, int readTimeout,
                            int connectOption)
{
    return van_reply(request, requestLen, reply, approve);
}
