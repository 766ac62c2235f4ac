/* Stand-in for Windows' mpr.dll (network drives). Mapping drive X: to a
   share makes the folder x under the drive root a link to the share's
   folder, so the file-name layer (winpath.h) finds X:\... there, in every
   program, until the link is removed; \\server\share is the folder
   unc/server/share under the drive root. */
#include "win32.h"
#include <ctype.h>
#include <unistd.h>

#define NO_ERROR 0
#define ERROR_BAD_NET_NAME 67
#define ERROR_ALREADY_ASSIGNED 85
#define ERROR_BAD_DEVICE 1200
#define ERROR_INVALID_PARAMETER 87

/* NETRESOURCEA as the callers lay it out. */
struct netresource {
    int scope, type, displaytype, usage;
    char *local, *remote, *comment, *provider;
};

/* The 32-bit layout that the VB callers read back with CopyMemory. */
struct netresource32 {
    int scope, type, displaytype, usage;
    unsigned local, remote, comment, provider;
};

static int drive_letter(const char *s)
{
    return s && isalpha((unsigned char)s[0]) && s[1] == ':' && (s[2] == 0 || (s[2] == '\\' && s[3] == 0))
               ? tolower((unsigned char)s[0]) : 0;
}

static int add_connection(const struct netresource *nr)
{
    char target[WP_MAX], link[WP_MAX];
    struct stat st;
    if (!nr || !nr->remote || !*nr->remote) return ERROR_INVALID_PARAMETER;
    wp_resolve(nr->remote, target, sizeof target);
    if (stat(target, &st) < 0 || !S_ISDIR(st.st_mode)) return ERROR_BAD_NET_NAME;
    if (!nr->local || !*nr->local) return NO_ERROR;
    int d = drive_letter(nr->local);
    if (!d) return ERROR_BAD_DEVICE;
    const char *root = wp_root();
    snprintf(link, sizeof link, "%s/%c", root, d);
    if (lstat(link, &st) == 0) return ERROR_ALREADY_ASSIGNED;
    size_t rl = strlen(root);
    const char *to = strncmp(target, root, rl) == 0 && target[rl] == '/' ? target + rl + 1 : target;
    wp_make_parents(link);
    return symlink(to, link) == 0 ? NO_ERROR : ERROR_BAD_DEVICE;
}

EXPORT int WNetAddConnection3A(int hwnd, struct netresource *nr, const char *password, const char *user, int flags)
{
    (void)hwnd; (void)password; (void)user; (void)flags;
    int r = add_connection(nr);
    vb_keep(password); vb_keep(user);
    errno = r;
    return r;
}
EXPORT int WNetAddConnection3(int hwnd, struct netresource *nr, const char *password, const char *user, int flags)
{
    return WNetAddConnection3A(hwnd, nr, password, user, flags);
}

/* ---- enumeration of the mapped drives ---- */

#define ENUMS 16
static struct { int used; char next; } enums[ENUMS];

EXPORT int WNetOpenEnumA(int scope, int type, int usage, void *nr, int *handle)
{
    (void)scope; (void)usage; (void)nr;
    if (!handle) return ERROR_INVALID_PARAMETER;
    if (type != 0 && type != 1) { *handle = 0; return ERROR_INVALID_PARAMETER; }
    for (int i = 0; i < ENUMS; i++)
        if (!enums[i].used) {
            enums[i].used = 1;
            enums[i].next = 'a';
            *handle = i + 1;
            return NO_ERROR;
        }
    return ERROR_NOT_ENOUGH_MEMORY;
}
EXPORT int WNetOpenEnum(int scope, int type, int usage, void *nr, int *handle) { return WNetOpenEnumA(scope, type, usage, nr, handle); }

/* The next mapped drive from letter *next on: its letter and share (\\server\share). */
static int next_drive(char *next, char *local, char *remote)
{
    const char *root = wp_root();
    for (; *next <= 'z'; (*next)++) {
        char link[WP_MAX], to[WP_MAX];
        snprintf(link, sizeof link, "%s/%c", root, *next);
        ssize_t n = readlink(link, to, sizeof to - 1);
        if (n <= 0) continue;
        to[n] = 0;
        sprintf(local, "%c:", toupper((unsigned char)*next));
        if (strncmp(to, "unc/", 4) == 0) {
            snprintf(remote, WP_MAX, "\\\\%s", to + 4);
        } else if (to[0] != '/' && isalpha((unsigned char)to[0]) && (to[1] == '/' || !to[1])) {
            snprintf(remote, WP_MAX, "%c:\\%s", toupper((unsigned char)to[0]), to[1] ? to + 2 : "");
        } else snprintf(remote, WP_MAX, "%s", to);
        for (char *c = remote; *c; c++)
            if (*c == '/') *c = '\\';
        (*next)++;
        return 1;
    }
    return 0;
}

/* Fills buffer with entries in the 32-bit layout, their texts at its end. */
EXPORT int WNetEnumResourceA(int handle, int *count, unsigned buffer, int *size)
{
    int i = handle - 1;
    if (i < 0 || i >= ENUMS || !enums[i].used || !count || !size) return ERROR_INVALID_HANDLE;
    char *buf = (char *)(uintptr_t)buffer;
    size_t room = (size_t)*size, head = 0, tail = room;
    int want = *count < 0 ? 0x7FFFFFFF : *count, got = 0;
    char local[8], remote[WP_MAX];
    while (got < want) {
        char save = enums[i].next;
        if (!next_drive(&enums[i].next, local, remote)) break;
        size_t ll = strlen(local) + 1, rl = strlen(remote) + 1;
        if (head + sizeof(struct netresource32) + ll + rl > tail) {
            enums[i].next = save;
            if (!got) { *size = (int)(sizeof(struct netresource32) + ll + rl); return ERROR_MORE_DATA; }
            break;
        }
        tail -= ll; memcpy(buf + tail, local, ll);
        unsigned lp = (unsigned)(uintptr_t)(buf + tail);
        tail -= rl; memcpy(buf + tail, remote, rl);
        struct netresource32 e = {2, 1, 3, 1, lp, (unsigned)(uintptr_t)(buf + tail), 0, 0};
        memcpy(buf + head, &e, sizeof e);
        head += sizeof e;
        got++;
    }
    *count = got;
    return got ? NO_ERROR : ERROR_NO_MORE_ITEMS;
}
EXPORT int WNetEnumResource(int handle, int *count, unsigned buffer, int *size) { return WNetEnumResourceA(handle, count, buffer, size); }

EXPORT int WNetCloseEnum(int handle)
{
    int i = handle - 1;
    if (i < 0 || i >= ENUMS || !enums[i].used) return ERROR_INVALID_HANDLE;
    enums[i].used = 0;
    return NO_ERROR;
}
