/* Stand-in for FISISV32.DLL, the SESAM-Vitale engine (a vendor library that
   drives the card readers through the reader manager and holds the coding
   referential), as 022's Fisisv32 module declares it: the functions that the
   start of the ZenveLio library calls. No card reader is reachable through
   it: reading the reader's configuration answers that the reader does not
   reply, and no result block is left to fetch.
   The engine sets itself up when it is loaded, as its callers expect: a
   later start of the referential (SRT) or of the tariff modules (STS)
   answers that they are already in memory, the codes the callers take as
   a clean start. After FISISV_TermLIB every call but FISISV_InitLIB and the
   version answers that the library is not started. */
#include "win32.h"

/* Codes as 022's TrapSSVError reads them. */
#define SSV_LECTEUR_MUET   0x0400 /* the reader does not answer */
#define SRT_DEJA_CHARGE    0xD600 /* referential already in memory */
#define STS_DEJA_INITIALISE 0xD670 /* STS modules already started */
#define LIB_NON_INITIALISEE 0xF600 /* library not started, or ended */
#define LIB_DEJA_INITIALISEE 0xF388 /* library already started */
#define STRUCTURE_ABSENTE  (-4)  /* no such result block */

/* Version 4.00 in the callers' reading (major times 10000). */
#define VERSION 40000

static int lib_ok, srt_ok, sts_ok;

__attribute__((constructor)) static void charger(void) { lib_ok = srt_ok = sts_ok = 1; }

EXPORT int FISISV_VersionNumber(void) { return VERSION; }

EXPORT int FISISV_InitLIB(void)
{
    if (lib_ok) return LIB_DEJA_INITIALISEE;
    lib_ok = 1;
    return 0;
}

EXPORT int FISISV_TermLIB(void)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    lib_ok = srt_ok = sts_ok = 0;
    return 0;
}

EXPORT int FISISV_SRT_InitLIB(int convention)
{
    (void)convention;
    if (!lib_ok) return LIB_NON_INITIALISEE;
    if (srt_ok) return SRT_DEJA_CHARGE;
    srt_ok = 1;
    return 0;
}

EXPORT int FISISV_SRT_TermLIB(void)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    srt_ok = 0;
    return 0;
}

EXPORT int FISISV_STS_InitLIB(void)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    if (sts_ok) return STS_DEJA_INITIALISE;
    sts_ok = 1;
    return 0;
}

EXPORT int FISISV_LireConfiguration(void)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    return SSV_LECTEUR_MUET;
}

/* The referential's entry zone (SRT): the groups a rule or a lookup is then
   applied to. The care sheet's controls start it and fill it; a group is
   taken as it comes (the engine checks it when a rule reads it). */
static int zone_srt;

EXPORT int FISISV_SRT_CommencerZoneEntree(void)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    zone_srt = 0;
    return 0;
}

EXPORT int FISISV_SRT_CompleterZoneEntree(const char *bloc, int taille)
{
    (void)bloc;
    if (!lib_ok) return LIB_NON_INITIALISEE;
    if (taille > 0) zone_srt++;
    return 0;
}

/* The result blocks of the last call: none, since no call reaches a reader. */
EXPORT int FISISV_RecupStruct(int index, char *buf, int len)
{
    (void)index; (void)buf; (void)len;
    return STRUCTURE_ABSENTE;
}
