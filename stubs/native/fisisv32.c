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

/* The result blocks of the last call: none, since no call reaches a reader. */
EXPORT int FISISV_RecupStruct(int index, char *buf, int len)
{
    (void)index; (void)buf; (void)len;
    return STRUCTURE_ABSENTE;
}

/* The referential (SRT) as the consultation's act checks call it: an input
   zone opened, filled with groups, then a datum consulted or a rule applied.
   The stand-in's referential holds no rows: a datum asked for is found with
   no record, a rule applied finds no breach, and no result block is left to
   fetch. */
#define ORDRE_INCORRECT    (-5)   /* calls in the wrong order */
#define TAILLE_BLOC        (-3)   /* wrong block size */

static int zone_srt; /* groups in the open input zone, -1 when none is open */

__attribute__((constructor)) static void zone_fermee(void) { zone_srt = -1; }

static int srt_pret(void)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    return 0;
}

EXPORT int FISISV_SRT_CommencerZoneEntree(void)
{
    int r = srt_pret();
    if (r) return r;
    zone_srt = 0;
    return 0;
}

EXPORT int FISISV_SRT_CompleterZoneEntree(const char *bloc, int len)
{
    int r = srt_pret();
    if (r) return r;
    if (zone_srt < 0) return ORDRE_INCORRECT;
    if (!bloc || len <= 0) return TAILLE_BLOC;
    zone_srt++;
    return 0;
}

static int srt_question(void)
{
    int r = srt_pret();
    if (r) return r;
    if (zone_srt < 0) return ORDRE_INCORRECT;
    return 0;
}

EXPORT int FISISV_SRT_ConsulterDonnee(const char *id, const char *date) { (void)id; (void)date; return srt_question(); }
EXPORT int FISISV_SRT_ControlerDonnees(const char *id, const char *date) { (void)id; (void)date; return srt_question(); }
EXPORT int FISISV_SRT_AppliquerRegle(const char *id) { (void)id; return srt_question(); }
/* The referential's act searches (by filter, by keyword): no act is found. */
EXPORT int FISISV_SRT_RechercherParFiltre(const char *filtre) { (void)filtre; return srt_pret(); }
EXPORT int FISISV_SRT_RechercherParMotCle(const char *mot, int cadre) { (void)mot; (void)cadre; return srt_pret(); }
