/* Stand-in for wininet.dll's InternetGetConnectedState (ModDownload): a LAN connection when this
   machine has a network interface other than loopback up, otherwise not connected. */
#include "stub.h"

#define INTERNET_CONNECTION_LAN 0x02

EXPORT int InternetGetConnectedState(int *flags, int reserved)
{
    int up = net_up();
    *flags = up ? INTERNET_CONNECTION_LAN : 0;
    return up;
}
