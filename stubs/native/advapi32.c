/* Stand-in for Windows' advapi32.dll registry functions: the registry is
   the text file registry.txt under the drive root, one line per value
   ("KEY\path<TAB>name<TAB>type<TAB>hex bytes", a key alone has only its
   path), locked while read or written so that programs share it. Key and
   value names are matched without regard to case. */
#include "win32.h"
#include <ctype.h>
#include <fcntl.h>
#include <strings.h>
#include <sys/file.h>
#include <unistd.h>

#define ERROR_SUCCESS 0
#define ERROR_BAD_PATHNAME 161
#define REG_CREATED_NEW_KEY 1
#define REG_OPENED_EXISTING_KEY 2

struct entry { char *key, *name; unsigned type; unsigned char *data; unsigned len; };
struct reg { struct entry *e; size_t n; int fd; };

static const char *root_name(unsigned h)
{
    switch (h) {
    case 0x80000000u: return "HKEY_CLASSES_ROOT";
    case 0x80000001u: return "HKEY_CURRENT_USER";
    case 0x80000002u: return "HKEY_LOCAL_MACHINE";
    case 0x80000003u: return "HKEY_USERS";
    case 0x80000005u: return "HKEY_CURRENT_CONFIG";
    default: return NULL;
    }
}

#define KEYS 128
#define KBASE 0x2000
static char *open_keys[KEYS];

static const char *key_path(unsigned h)
{
    const char *r = root_name(h);
    if (r) return r;
    unsigned i = (h - KBASE) / 4;
    return h >= KBASE && i < KEYS ? open_keys[i] : NULL;
}

static unsigned new_key(const char *path)
{
    for (int i = 0; i < KEYS; i++)
        if (!open_keys[i]) { open_keys[i] = strdup(path); return KBASE + (unsigned)i * 4; }
    return 0;
}

static void reg_load(struct reg *r, int lock)
{
    char path[WP_MAX];
    snprintf(path, sizeof path, "%s/registry.txt", wp_root());
    memset(r, 0, sizeof *r);
    wp_make_parents(path);
    r->fd = open(path, O_RDWR | O_CREAT | O_CLOEXEC, 0666);
    if (r->fd < 0) return;
    flock(r->fd, lock);
    FILE *f = fdopen(dup(r->fd), "r");
    char line[65536];
    while (f && fgets(line, sizeof line, f)) {
        line[strcspn(line, "\r\n")] = 0;
        if (!*line) continue;
        r->e = realloc(r->e, (r->n + 1) * sizeof *r->e);
        struct entry *e = &r->e[r->n++];
        memset(e, 0, sizeof *e);
        char *f2 = strchr(line, '\t');
        if (f2) *f2++ = 0;
        e->key = strdup(line);
        if (!f2) continue;
        char *f3 = strchr(f2, '\t'), *f4 = f3 ? strchr(f3 + 1, '\t') : NULL;
        if (f3) *f3++ = 0;
        if (f4) *f4++ = 0;
        e->name = strdup(f2);
        e->type = f3 ? (unsigned)strtoul(f3, NULL, 10) : 0;
        size_t hl = f4 ? strlen(f4) / 2 : 0;
        e->data = malloc(hl + 1);
        for (size_t i = 0; i < hl; i++) {
            unsigned b;
            sscanf(f4 + 2 * i, "%2x", &b);
            e->data[i] = (unsigned char)b;
        }
        e->len = (unsigned)hl;
    }
    if (f) fclose(f);
}

static void reg_save(struct reg *r)
{
    if (r->fd < 0) return;
    FILE *f = fdopen(dup(r->fd), "w");
    if (!f) return;
    if (ftruncate(r->fd, 0) != 0) {}
    rewind(f);
    for (size_t i = 0; i < r->n; i++) {
        struct entry *e = &r->e[i];
        if (!e->key) continue;
        fputs(e->key, f);
        if (e->name) {
            fprintf(f, "\t%s\t%u\t", e->name, e->type);
            for (unsigned k = 0; k < e->len; k++) fprintf(f, "%02x", e->data[k]);
        }
        fputc('\n', f);
    }
    fclose(f);
}

static void reg_close(struct reg *r)
{
    for (size_t i = 0; i < r->n; i++) { free(r->e[i].key); free(r->e[i].name); free(r->e[i].data); }
    free(r->e);
    if (r->fd >= 0) close(r->fd);
}

/* "root\sub\key" of a handle and a sub-key name; 0 when the handle is unknown. */
static int full_key(unsigned h, const char *sub, char *out, size_t n)
{
    const char *base = key_path(h);
    if (!base) return 0;
    if (sub && *sub) {
        while (*sub == '\\') sub++;
        snprintf(out, n, "%s\\%s", base, sub);
    } else snprintf(out, n, "%s", base);
    size_t l = strlen(out);
    while (l && out[l - 1] == '\\') out[--l] = 0;
    return 1;
}

static int key_exists(struct reg *r, const char *key)
{
    size_t kl = strlen(key);
    if (!strchr(key, '\\')) return 1;   /* a root */
    for (size_t i = 0; i < r->n; i++)
        if (strncasecmp(r->e[i].key, key, kl) == 0 && (r->e[i].key[kl] == 0 || r->e[i].key[kl] == '\\')) return 1;
    return 0;
}

static int open_key(unsigned h, const char *sub, unsigned *result, int create, int *disposition)
{
    char key[WP_MAX];
    struct reg r;
    if (!result) return 87;
    *result = 0;
    if (!full_key(h, sub, key, sizeof key)) return ERROR_INVALID_HANDLE;
    reg_load(&r, create ? LOCK_EX : LOCK_SH);
    int exists = key_exists(&r, key);
    if (!exists && create) {
        r.e = realloc(r.e, (r.n + 1) * sizeof *r.e);
        memset(&r.e[r.n], 0, sizeof *r.e);
        r.e[r.n++].key = strdup(key);
        reg_save(&r);
    }
    reg_close(&r);
    if (!exists && !create) return ERROR_FILE_NOT_FOUND;
    if (disposition) *disposition = exists ? REG_OPENED_EXISTING_KEY : REG_CREATED_NEW_KEY;
    *result = new_key(key);
    return *result ? ERROR_SUCCESS : ERROR_NOT_ENOUGH_MEMORY;
}

EXPORT int RegCreateKeyExA(unsigned h, const char *sub, int reserved, const char *cls, int options, int sam, void *sa, unsigned *result, int *disposition)
{
    (void)reserved; (void)cls; (void)options; (void)sam; (void)sa;
    int r = open_key(h, sub, result, 1, disposition);
    vb_keep(sub); vb_keep(cls);
    return r;
}
EXPORT int RegCreateKeyEx(unsigned h, const char *sub, int reserved, const char *cls, int options, int sam, void *sa, unsigned *result, int *disposition)
{
    return RegCreateKeyExA(h, sub, reserved, cls, options, sam, sa, result, disposition);
}
EXPORT int RegCreateKeyA(unsigned h, const char *sub, unsigned *result) { int r = open_key(h, sub, result, 1, NULL); vb_keep(sub); return r; }
EXPORT int RegCreateKey(unsigned h, const char *sub, unsigned *result) { return RegCreateKeyA(h, sub, result); }
EXPORT int RegOpenKeyExA(unsigned h, const char *sub, int options, int sam, unsigned *result)
{
    (void)options; (void)sam;
    int r = open_key(h, sub, result, 0, NULL);
    vb_keep(sub);
    return r;
}
EXPORT int RegOpenKeyEx(unsigned h, const char *sub, int options, int sam, unsigned *result) { return RegOpenKeyExA(h, sub, options, sam, result); }
EXPORT int RegOpenKeyA(unsigned h, const char *sub, unsigned *result) { int r = open_key(h, sub, result, 0, NULL); vb_keep(sub); return r; }
EXPORT int RegOpenKey(unsigned h, const char *sub, unsigned *result) { return RegOpenKeyA(h, sub, result); }

EXPORT int RegCloseKey(unsigned h)
{
    unsigned i = (h - KBASE) / 4;
    if (root_name(h)) return ERROR_SUCCESS;
    if (h < KBASE || i >= KEYS || !open_keys[i]) return ERROR_INVALID_HANDLE;
    free(open_keys[i]);
    open_keys[i] = NULL;
    return ERROR_SUCCESS;
}

static struct entry *find_value(struct reg *r, const char *key, const char *name)
{
    for (size_t i = 0; i < r->n; i++)
        if (r->e[i].name && strcasecmp(r->e[i].key, key) == 0 && strcasecmp(r->e[i].name, name ? name : "") == 0) return &r->e[i];
    return NULL;
}

/* Strings (REG_SZ 1, REG_EXPAND_SZ 2) are kept with their final NUL, as Windows does. */
EXPORT int RegSetValueExA(unsigned h, const char *name, int reserved, unsigned type, const unsigned char *data, unsigned len)
{
    (void)reserved;
    const char *key = key_path(h);
    struct reg r;
    if (!key) return ERROR_INVALID_HANDLE;
    if ((type == 1 || type == 2) && data && (len == 0 || data[len - 1] != 0)) len = (unsigned)strlen((const char *)data) + 1;
    reg_load(&r, LOCK_EX);
    struct entry *e = find_value(&r, key, name);
    if (!e) {
        r.e = realloc(r.e, (r.n + 1) * sizeof *r.e);
        e = &r.e[r.n++];
        memset(e, 0, sizeof *e);
        e->key = strdup(key);
        e->name = strdup(name ? name : "");
    }
    free(e->data);
    e->type = type;
    e->len = data ? len : 0;
    e->data = malloc(e->len + 1);
    if (e->len) memcpy(e->data, data, e->len);
    reg_save(&r);
    reg_close(&r);
    vb_keep(name);
    return ERROR_SUCCESS;
}
EXPORT int RegSetValueEx(unsigned h, const char *name, int reserved, unsigned type, const unsigned char *data, unsigned len)
{
    return RegSetValueExA(h, name, reserved, type, data, len);
}

EXPORT int RegQueryValueExA(unsigned h, const char *name, int *reserved, unsigned *type, unsigned char *data, unsigned *len)
{
    (void)reserved;
    const char *key = key_path(h);
    struct reg r;
    if (!key) return ERROR_INVALID_HANDLE;
    reg_load(&r, LOCK_SH);
    struct entry *e = find_value(&r, key, name);
    int res = ERROR_SUCCESS;
    if (!e) res = ERROR_FILE_NOT_FOUND;
    else {
        if (type) *type = e->type;
        if (data && len && *len < e->len) res = ERROR_MORE_DATA;
        else if (data && len) {
            memcpy(data, e->data, e->len);
            vb_clean_after((char *)data, e->len ? e->len - 1 : 0, *len);
        }
        if (len) *len = e->len;
    }
    reg_close(&r);
    vb_keep(name);
    return res;
}
EXPORT int RegQueryValueEx(unsigned h, const char *name, int *reserved, unsigned *type, unsigned char *data, unsigned *len)
{
    return RegQueryValueExA(h, name, reserved, type, data, len);
}

EXPORT int RegDeleteValueA(unsigned h, const char *name)
{
    const char *key = key_path(h);
    struct reg r;
    if (!key) return ERROR_INVALID_HANDLE;
    reg_load(&r, LOCK_EX);
    struct entry *e = find_value(&r, key, name);
    if (e) { free(e->key); e->key = NULL; reg_save(&r); }
    reg_close(&r);
    vb_keep(name);
    return e ? ERROR_SUCCESS : ERROR_FILE_NOT_FOUND;
}
EXPORT int RegDeleteValue(unsigned h, const char *name) { return RegDeleteValueA(h, name); }
