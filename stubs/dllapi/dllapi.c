/*
 * Stand-in for dllapi.dll, the Apicrypt decryption library that the communication module (005,
 * ApiCrypt) calls. Apicrypt's keys and algorithm are not available on this machine, so no
 * message can be decrypted: APICdecrypter2 answers as the library does when the key folder holds
 * no key for the message (KeyNotFoundErr, -5), or -43 when the file to decrypt is missing. It
 * writes no "<file>.txt".
 */
#include "../native/win32.h"

EXPORT int APICdecrypter2(const char *fichier, const char *dossierCles, int verbose)
{
    char chemin[WP_MAX];
    struct stat st;
    int r;
    (void)verbose;
    if (!fichier) return -11;
    wp_resolve(fichier, chemin, sizeof chemin);
    r = stat(chemin, &st) == 0 ? -5 : -43;
    vb_keep(fichier); vb_keep(dossierCles);
    return r;
}
