/* Stand-in for Windows' rasapi32.dll (dial-up networking): this machine has
   no modem and no phonebook, so there is no entry to list or dial. */
#include "win32.h"

#define ERROR_CANNOT_FIND_PHONEBOOK_ENTRY 623

EXPORT int RasEnumEntriesA(char *reserved, char *phonebook, void *entries, int *cb, int *count)
{
    (void)reserved; (void)phonebook; (void)entries; (void)cb;
    if (count) *count = 0;
    return 0;
}

EXPORT int RasDialA(char *ext, char *phonebook, void *params, int notifier_type, void *notifier, int *conn)
{
    (void)ext; (void)phonebook; (void)params; (void)notifier_type; (void)notifier;
    if (conn) *conn = 0;
    return ERROR_CANNOT_FIND_PHONEBOOK_ENTRY;
}

EXPORT int RasHangUpA(int conn) { (void)conn; return 0; }

EXPORT int RasGetEntryDialParamsA(char *phonebook, void *params, int *password)
{
    (void)phonebook; (void)params;
    if (password) *password = 0;
    return ERROR_CANNOT_FIND_PHONEBOOK_ENTRY;
}

EXPORT int RasGetErrorStringA(int code, char *buf, int size)
{
    char text[128];
    if (!buf || size <= 0) return 87;
    if (code == ERROR_CANNOT_FIND_PHONEBOOK_ENTRY) snprintf(text, sizeof text, "Entrée introuvable dans l'annuaire d'accès distant.");
    else snprintf(text, sizeof text, "Erreur d'accès distant %d.", code);
    size_t k = cut(buf, text, strlen(text), (size_t)size - 1);
    buf[k] = 0;
    vb_clean_after(buf, k, (size_t)size);
    return 0;
}
