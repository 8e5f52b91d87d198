/* Stand-in for KSNET_com_lib_for_PDA.dll (RequestApproval, declared in FrmLogin.vb), the KSNET card
   VAN link. It contacts nothing and declines every request; only a test's own call to
   StubSetVanApproval(1) makes it approve. The reply format is in stub.c (van_reply). */
#include "stub.h"

static int approve;

/* test only */
EXPORT void StubSetVanApproval(int on) { approve = on; }

/* the request runs to its closing CR; returns the reply length */
EXPORT int RequestApproval(const unsigned char *addr, int port, const unsigned char *request, unsigned char *reply,
                           int readTimeout, int connectOption, int ackFlag)
{
    int n = 0;
    while (n < 8192 && request[n] != '\r') n++;
    return van_reply(request, n + 1, reply, approve);
}
