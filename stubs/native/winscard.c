/* Stand-in for Windows' WinSCard.dll (PC/SC): the functions the code calls,
   handed to this machine's PC/SC layer, pcsc-lite (libpcsclite.so.1, daemon
   pcscd). Windows' DWORD and LONG are 32 bits where pcsc-lite's are 64, and
   the ANSI names end in A. pcsc-lite keeps no Windows device instance id. */
#include "win32.h"
#include <dlfcn.h>

#define SCARD_E_UNKNOWN_READER 0x80100009
#define SCARD_E_NO_SERVICE 0x8010001D
#define SCARD_E_UNSUPPORTED_FEATURE 0x80100022

typedef long (*establish_t)(unsigned long, const void *, const void *, long *);
typedef long (*list_t)(long, const char *, char *, unsigned long *);
typedef long (*release_t)(long);

static void *pcsc(const char *name)
{
    static void *lib;
    if (!lib) lib = dlopen("libpcsclite.so.1", RTLD_NOW);
    return lib ? dlsym(lib, name) : NULL;
}

EXPORT int SCardEstablishContext(unsigned scope, const void *r1, const void *r2, long *context)
{
    establish_t f = (establish_t)pcsc("SCardEstablishContext");
    return f ? (int)f(scope, r1, r2, context) : (int)SCARD_E_NO_SERVICE;
}

EXPORT int SCardReleaseContext(long context)
{
    release_t f = (release_t)pcsc("SCardReleaseContext");
    return f ? (int)f(context) : (int)SCARD_E_NO_SERVICE;
}

EXPORT int SCardListReadersA(long context, const char *groups, char *readers, unsigned *len)
{
    list_t f = (list_t)pcsc("SCardListReaders");
    unsigned long n = len ? *len : 0;
    if (!f) return (int)SCARD_E_NO_SERVICE;
    int r = (int)f(context, groups, readers, len ? &n : NULL);
    if (len) *len = (unsigned)n;
    return r;
}

/* A name that pcscd does not list is unknown; for one it lists, no id is kept. */
EXPORT int SCardGetReaderDeviceInstanceIdA(int context, const char *reader, unsigned char *id, int *len)
{
    list_t f = (list_t)pcsc("SCardListReaders");
    unsigned long n = 0;
    (void)id; (void)len;
    if (!f) return (int)SCARD_E_NO_SERVICE;
    if (f(context, NULL, NULL, &n) != 0 || !reader) return (int)SCARD_E_UNKNOWN_READER;
    char *names = malloc(n), *p;
    int r = (int)SCARD_E_UNKNOWN_READER;
    if (names && f(context, NULL, names, &n) == 0)
        for (p = names; *p; p += strlen(p) + 1)
            if (strcmp(p, reader) == 0) r = (int)SCARD_E_UNSUPPORTED_FEATURE;
    free(names);
    vb_keep(reader);
    return r;
}
