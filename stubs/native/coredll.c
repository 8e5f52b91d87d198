/* Stand-in for Windows CE coredll.dll (also loaded as CoreDll.Dll): the named mutex that keeps a
   second copy of the program out (CreateMutexW/GetLastError), PostMessageW to a managed
   MessageWindow, PlaySound and the RAS calls of MJRasDial and ConnectionManager. RAS dials
   nothing: it reports whether this machine has a network connection. */
#include "stub.h"
#include <fcntl.h>
#include <stdio.h>
#include <stdlib.h>
#include <sys/file.h>
#include <unistd.h>

#define ERROR_ALREADY_EXISTS 183
#define ERROR_INVALID_HANDLE 6
#define ERROR_NO_CONNECTION 668

static __thread int last_error;
static void (*post_cb)(intptr_t, int, intptr_t, intptr_t);

/* MutexName arrives as UTF-8 (VB Declare without Unicode). The mutex is an flock on a file under
   /tmp, held by this process until it exits. */
EXPORT intptr_t CreateMutexW(void *attributes, int initialOwner, const char *name)
{
    char path[300], *p;
    int fd;
    last_error = 0;
    if (!name) return 1; /* an unnamed mutex is never shared */
    const char *dir = getenv("TMPDIR") ? getenv("TMPDIR") : "/tmp";
    int n = snprintf(path, sizeof path, "%s/coredll-mutex-", dir);
    snprintf(path + n, sizeof path - n, "%s", name);
    for (p = path + n; *p; p++)
        if (*p == '/') *p = '_';
    if ((fd = open(path, O_RDWR | O_CREAT | O_CLOEXEC, 0666)) < 0) return 0;
    last_error = flock(fd, LOCK_EX | LOCK_NB) ? ERROR_ALREADY_EXISTS : 0;
    return fd + 1;
}

EXPORT int GetLastError(void) { return last_error; }

/* Microsoft.WindowsCE.Forms.MessageWindow registers the managed delivery here. */
EXPORT void StubSetPostCallback(void (*cb)(intptr_t, int, intptr_t, intptr_t)) { post_cb = cb; }

EXPORT int PostMessageW(intptr_t hwnd, int msg, intptr_t wparam, intptr_t lparam)
{
    if (!post_cb) return 0;
    post_cb(hwnd, msg, wparam, lparam);
    return 1;
}

/* No sound device: true when the sound file is there. */
EXPORT int PlaySound(const char *sound, void *module, int flags)
{
    char *p = win_path(sound);
    int ok = p && access(p, R_OK) == 0;
    free(p);
    return ok;
}

EXPORT unsigned RasDial(void *ext, void *phonebook, void *params, unsigned notifierType, void *notifier,
                        intptr_t *conn)
{
    if (!net_up()) return ERROR_NO_CONNECTION;
    *conn = 1;
    return 0;
}

EXPORT unsigned RasHangUp(intptr_t conn) { return 0; }

/* There is no phone book: every name is valid and new. */
EXPORT unsigned RasValidateEntryName(void *phonebook, const char *name) { return 0; }
EXPORT unsigned RasGetEntryProperties(void *phonebook, const char *name, void *entry, int *size, void *b,
                                      void *bsize) { return 0; }
EXPORT unsigned RasSetEntryProperties(void *phonebook, const char *name, void *entry, int size, void *b,
                                      int bsize) { return 0; }
EXPORT unsigned RasSetEntryDialParams(void *phonebook, void *params, int removePassword) { return 0; }

/* No dial-up connections exist. */
EXPORT unsigned RasEnumConnections(void *conns, int *size, int *count)
{
    *count = 0;
    return 0;
}

/* RASCONNSTATUS: dwSize, rasconnstate, dwError, ... */
EXPORT unsigned RasGetConnectStatus(intptr_t conn, uint32_t *status)
{
    if (conn != 1) return ERROR_INVALID_HANDLE;
    status[1] = net_up() ? 0x2000 : 0x2001; /* RASCS_Connected / RASCS_Disconnected */
    status[2] = 0;
    return 0;
}
