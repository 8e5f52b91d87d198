/* Stand-in for Windows Mobile cellcore.dll (Connection Manager, used by ConnectionManager).
   Nothing is dialled: a requested connection is connected when this machine has a network
   connection, and has no path to its destination otherwise. */
#include "stub.h"

#define CONNMGR_STATUS_CONNECTED 0x10
#define CONNMGR_STATUS_NOPATHTODESTINATION 0x24

EXPORT int ConnMgrEstablishConnection(void *connInfo, intptr_t *connection)
{
    *connection = 1;
    return 0;
}

EXPORT int ConnMgrConnectionStatus(intptr_t connection, int *status)
{
    *status = net_up() ? CONNMGR_STATUS_CONNECTED : CONNMGR_STATUS_NOPATHTODESTINATION;
    return 0;
}

EXPORT int ConnMgrReleaseConnection(intptr_t connection, int cache) { return 0; }
