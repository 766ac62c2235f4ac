/*
 * Stand-in for FISIMAIL.DLL, the mail library of the communication module (005): the members
 * 005 calls. The Wanadoo Santé HPRIM mailbox server cannot be had: the mailbox is the folder
 * named by the environment variable BOITE_HPRIM_WANADOO. Login fails when it is not set or not
 * found; receiving moves each file of the mailbox into the reception folder ([HPRIM_Wanadoo]
 * TempDir of FISImail.ini) as DALNERIA_HPRIM_<n>.HPR, the name ReceptionWanadooSante files.
 * The configuration windows (FISIMAIL_Configure, FISIMAIL_Configure2) do not exist here: they
 * close at once without a change (0).
 */
#include "../native/win32.h"

int GetPrivateProfileStringA(const char *app, const char *key, const char *def, char *buf, int size, const char *file);

static char reception[WP_MAX];   /* Linux folder of TempDir, set by init */
static int connecte;

EXPORT int FISIMAIL_Configure(void) { return 0; }
EXPORT int FISIMAIL_Configure2(void) { return 0; }

/* Reads the reception folder: 0 when it exists, -1 otherwise. */
EXPORT int FISIMAIL_HPRIM_WANADOOinit(void)
{
    char dossier[WP_MAX];
    struct stat st;
    reception[0] = 0;
    if (GetPrivateProfileStringA("HPRIM_Wanadoo", "TempDir", "", dossier, sizeof dossier, "FISImail.ini") == 0) return -1;
    wp_resolve(dossier, reception, sizeof reception);
    return stat(reception, &st) == 0 && S_ISDIR(st.st_mode) ? 0 : -1;
}

EXPORT int FISIMAIL_HPRIM_WANADOOlogin(void)
{
    const char *boite = getenv("BOITE_HPRIM_WANADOO");
    struct stat st;
    connecte = reception[0] && boite && stat(boite, &st) == 0 && S_ISDIR(st.st_mode);
    return connecte ? 0 : -1;
}

/* Moves the mailbox's files into the reception folder; the number received, -1 when not logged in. */
EXPORT int FISIMAIL_HPRIM_WANADOOrecevoir(void)
{
    const char *boite = getenv("BOITE_HPRIM_WANADOO");
    char source[WP_MAX], cible[WP_MAX];
    struct dirent *e;
    struct stat st;
    int n = 0, numero = 0;
    DIR *d;
    if (!connecte || !(d = opendir(boite))) return -1;
    while ((e = readdir(d))) {
        snprintf(source, sizeof source, "%s/%s", boite, e->d_name);
        if (stat(source, &st) != 0 || !S_ISREG(st.st_mode)) continue;
        do snprintf(cible, sizeof cible, "%s/DALNERIA_HPRIM_%05d.HPR", reception, ++numero);
        while (stat(cible, &st) == 0);
        if (rename(source, cible) == 0) n++;
    }
    closedir(d);
    return n;
}

EXPORT int FISIMAIL_HPRIM_WANADOOlogout(void) { connecte = 0; return 0; }
EXPORT int FISIMAIL_HPRIM_WANADOOclose(void) { reception[0] = 0; return 0; }
