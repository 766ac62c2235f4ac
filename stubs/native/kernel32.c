/* Stand-in for Windows' kernel32.dll: the functions the code declares and
   calls. INI files (Get/WritePrivateProfile*) with Windows' rules: sections
   and keys without regard to case, a bare file name in the Windows folder,
   the section and key lists when a name is Nothing, a missing file giving
   the default; the Windows and temporary folders are C:\Windows and
   C:\Windows\Temp under the drive root; times, handles, memory. */
#include "win32.h"
#include <ctype.h>
#include <dlfcn.h>
#include <strings.h>
#include <fcntl.h>
#include <signal.h>
#include <sys/file.h>
#include <sys/mman.h>
#include <sys/statvfs.h>
#include <time.h>
#include <unistd.h>

extern char **environ;

/* ------------------------------------------------------------------ INI */

struct ini {
    char *t;        /* text in UTF-8 */
    size_t n;
    int cp1252;     /* the file was ANSI (Windows-1252): written back so */
    int bom;
    const char *nl; /* line end of the file */
};

static const unsigned short cp1252_hi[32] = {
    0x20AC, 0x81, 0x201A, 0x0192, 0x201E, 0x2026, 0x2020, 0x2021, 0x02C6, 0x2030, 0x0160, 0x2039, 0x0152, 0x8D, 0x017D, 0x8F,
    0x90, 0x2018, 0x2019, 0x201C, 0x201D, 0x2022, 0x2013, 0x2014, 0x02DC, 0x2122, 0x0161, 0x203A, 0x0153, 0x9D, 0x017E, 0x0178};

static int valid_utf8(const unsigned char *s, size_t n)
{
    for (size_t i = 0; i < n;) {
        unsigned char c = s[i];
        if (c < 0x80) { i++; continue; }
        size_t k = (c & 0xE0) == 0xC0 ? 1 : (c & 0xF0) == 0xE0 ? 2 : (c & 0xF8) == 0xF0 ? 3 : 0;
        if (!k || i + k >= n) return 0;
        for (size_t j = 1; j <= k; j++)
            if ((s[i + j] & 0xC0) != 0x80) return 0;
        i += k + 1;
    }
    return 1;
}

static char *from_cp1252(const char *s, size_t n, size_t *out)
{
    char *r = malloc(n * 3 + 1), *w = r;
    for (size_t i = 0; i < n; i++) {
        unsigned c = (unsigned char)s[i];
        if (c >= 0x80 && c < 0xA0) c = cp1252_hi[c - 0x80];
        if (c < 0x80) *w++ = (char)c;
        else if (c < 0x800) { *w++ = (char)(0xC0 | c >> 6); *w++ = (char)(0x80 | (c & 0x3F)); }
        else { *w++ = (char)(0xE0 | c >> 12); *w++ = (char)(0x80 | ((c >> 6) & 0x3F)); *w++ = (char)(0x80 | (c & 0x3F)); }
    }
    *out = (size_t)(w - r);
    return r;
}

static char *to_cp1252(const char *s, size_t n, size_t *out)
{
    char *r = malloc(n + 1), *w = r;
    for (size_t i = 0; i < n;) {
        unsigned char c = (unsigned char)s[i];
        unsigned u;
        if (c < 0x80) { u = c; i++; }
        else if ((c & 0xE0) == 0xC0 && i + 1 < n) { u = (c & 0x1Fu) << 6 | (s[i + 1] & 0x3F); i += 2; }
        else if ((c & 0xF0) == 0xE0 && i + 2 < n) { u = (c & 0x0Fu) << 12 | (s[i + 1] & 0x3Fu) << 6 | (s[i + 2] & 0x3F); i += 3; }
        else { u = '?'; i++; while (i < n && ((unsigned char)s[i] & 0xC0) == 0x80) i++; }
        if (u >= 0x80 && u < 0x100 && !(u >= 0x80 && u < 0xA0 && cp1252_hi[u - 0x80] != u)) *w++ = (char)u;
        else if (u < 0x80) *w++ = (char)u;
        else {
            char b = '?';
            for (int k = 0; k < 32; k++)
                if (cp1252_hi[k] == u) b = (char)(0x80 + k);
            *w++ = b;
        }
    }
    *out = (size_t)(w - r);
    return r;
}

/* Name of the INI file in Linux form: a bare name lies in the Windows folder. */
static void ini_path(const char *file, char *out)
{
    char full[WP_MAX];
    if (!strchr(file, '\\') && !strchr(file, '/') && !(isalpha((unsigned char)file[0]) && file[1] == ':'))
        snprintf(full, sizeof full, "%s\\%s", windows_dir(), file);
    else
        snprintf(full, sizeof full, "%s", file);
    wp_resolve(full, out, WP_MAX);
}

static int ini_read(int fd, struct ini *ini)
{
    struct stat st;
    memset(ini, 0, sizeof *ini);
    ini->nl = "\r\n";
    if (fstat(fd, &st) < 0) return -1;
    char *raw = malloc((size_t)st.st_size + 1);
    size_t n = 0;
    ssize_t k;
    while (n < (size_t)st.st_size && (k = pread(fd, raw + n, (size_t)st.st_size - n, (off_t)n)) > 0) n += (size_t)k;
    char *s = raw;
    if (n >= 3 && memcmp(s, "\xEF\xBB\xBF", 3) == 0) { ini->bom = 1; s += 3; n -= 3; }
    if (valid_utf8((unsigned char *)s, n)) {
        ini->t = malloc(n + 1);
        memcpy(ini->t, s, n);
        ini->n = n;
    } else {
        ini->cp1252 = 1;
        ini->t = from_cp1252(s, n, &ini->n);
    }
    ini->t[ini->n] = 0;
    free(raw);
    if (memchr(ini->t, '\n', ini->n) && !strstr(ini->t, "\r\n")) ini->nl = "\n";
    return 0;
}

static int ini_write(int fd, struct ini *ini)
{
    size_t n = ini->n;
    char *out = ini->t;
    if (ini->cp1252) out = to_cp1252(ini->t, ini->n, &n);
    int ok = ftruncate(fd, 0) == 0;
    off_t pos = 0;
    if (ok && ini->bom) ok = pwrite(fd, "\xEF\xBB\xBF", 3, 0) == 3, pos = 3;
    size_t done = 0;
    while (ok && done < n) {
        ssize_t k = pwrite(fd, out + done, n - done, pos + (off_t)done);
        if (k <= 0) ok = 0; else done += (size_t)k;
    }
    if (out != ini->t) free(out);
    return ok;
}

/* One line of the file, as Windows reads it. */
enum { L_BLANK, L_COMMENT, L_SECTION, L_KEY };
struct line {
    size_t start, end, next;          /* [start,end) the text, next the following line */
    int kind;
    const char *name; size_t nlen;    /* section or key */
    const char *val; size_t vlen;     /* value, NULL when the line has no '=' */
};

static int is_blank(char c) { return c == ' ' || c == '\t'; }

static void trim(const char **s, size_t *n)
{
    while (*n && is_blank(**s)) (*s)++, (*n)--;
    while (*n && (is_blank((*s)[*n - 1]) || (*s)[*n - 1] == '\r')) (*n)--;
}

static int next_line(const struct ini *ini, size_t pos, struct line *l)
{
    if (pos >= ini->n) return 0;
    const char *t = ini->t;
    const char *e = memchr(t + pos, '\n', ini->n - pos);
    l->start = pos;
    l->next = e ? (size_t)(e - t) + 1 : ini->n;
    l->end = e ? (size_t)(e - t) : ini->n;
    if (l->end > pos && t[l->end - 1] == '\r') l->end--;
    const char *s = t + pos;
    size_t n = l->end - pos;
    trim(&s, &n);
    l->val = NULL; l->vlen = 0;
    if (!n) { l->kind = L_BLANK; return 1; }
    if (*s == ';') { l->kind = L_COMMENT; return 1; }
    if (*s == '[') {
        const char *c = memchr(s, ']', n);
        l->kind = L_SECTION;
        l->name = s + 1;
        l->nlen = c ? (size_t)(c - s - 1) : n - 1;
        trim(&l->name, &l->nlen);
        return 1;
    }
    l->kind = L_KEY;
    const char *eq = memchr(s, '=', n);
    l->name = s;
    l->nlen = eq ? (size_t)(eq - s) : n;
    trim(&l->name, &l->nlen);
    if (eq) {
        l->val = eq + 1;
        l->vlen = n - (size_t)(eq + 1 - s);
        trim(&l->val, &l->vlen);
    }
    return 1;
}

/* Comparison without regard to case (ASCII and the Latin-1 letters in UTF-8). */
static int fold_at(const char *s, size_t n, size_t *i)
{
    unsigned char c = (unsigned char)s[*i];
    if (c == 0xC3 && *i + 1 < n) {
        unsigned char d = (unsigned char)s[*i + 1];
        *i += 2;
        if (d >= 0x80 && d <= 0x9E && d != 0x97) d += 0x20;
        return 0x100 | d;
    }
    (*i)++;
    return tolower(c);
}

static int same(const char *a, size_t an, const char *b, size_t bn)
{
    size_t i = 0, j = 0;
    while (i < an && j < bn)
        if (fold_at(a, an, &i) != fold_at(b, bn, &j)) return 0;
    return i == an && j == bn;
}

struct section {
    int found;
    size_t head, body, end;   /* header line, first line after it, end of the section */
    size_t append;            /* after its last non-blank line */
};

static struct section find_section(const struct ini *ini, const char *app)
{
    struct section s = {0};
    struct line l;
    size_t pos = 0, alen = strlen(app);
    const char *a = app;
    trim(&a, &alen);
    while (next_line(ini, pos, &l)) {
        if (l.kind == L_SECTION) {
            if (s.found) { s.end = l.start; return s; }
            if (same(l.name, l.nlen, a, alen)) {
                s.found = 1;
                s.head = l.start;
                s.body = s.append = s.end = l.next;
            }
        } else if (s.found && l.kind != L_BLANK) {
            s.append = l.next;
        }
        pos = l.next;
    }
    if (s.found) s.end = ini->n;
    return s;
}

/* The key line of a section; 0 when missing. */
static int find_key(const struct ini *ini, const struct section *s, const char *key, struct line *out)
{
    struct line l;
    size_t pos = s->body, klen = strlen(key);
    const char *k = key;
    trim(&k, &klen);
    while (pos < s->end && next_line(ini, pos, &l)) {
        if (l.kind == L_KEY && same(l.name, l.nlen, k, klen)) { *out = l; return 1; }
        pos = l.next;
    }
    return 0;
}

/* Opens and reads the file; fd < 0 when it is missing (errno set). */
static int ini_open(const char *file, int flags, struct ini *ini)
{
    char path[WP_MAX];
    memset(ini, 0, sizeof *ini);
    ini->nl = "\r\n";
    ini_path(file, path);
    int fd = open(path, flags | O_CLOEXEC, 0666);
    if (fd < 0) {
        int e = errno;
        char dir[WP_MAX];
        snprintf(dir, sizeof dir, "%s", path);
        char *slash = strrchr(dir, '/');
        if (slash && slash != dir) *slash = 0;
        errno = e != ENOENT ? ERROR_ACCESS_DENIED : access(dir, F_OK) != 0 ? ERROR_PATH_NOT_FOUND : ERROR_FILE_NOT_FOUND;
        return -1;
    }
    flock(fd, (flags & O_ACCMODE) == O_RDONLY ? LOCK_SH : LOCK_EX);
    ini_read(fd, ini);
    return fd;
}

static void ini_close(int fd, struct ini *ini)
{
    free(ini->t);
    if (fd >= 0) close(fd);
}

/* Puts a list item in buf as Windows does: each followed by NUL, the list by
   one more; when the buffer is short the last item is cut and the list ends. */
struct list { char *buf; size_t size, o; int full; };

static void list_add(struct list *L, const char *s, size_t n)
{
    if (L->full || L->size < 2) { L->full = 1; return; }
    size_t room = L->size - 2 - L->o;
    size_t k = cut(L->buf + L->o, s, n, room);
    L->o += k;
    L->buf[L->o++] = 0;
    if (k < n) L->full = 1;
}

static int list_end(struct list *L)
{
    if (L->size == 0) return 0;
    if (L->size == 1) { L->buf[0] = 0; return 0; }
    if (L->o == 0) { L->buf[0] = L->buf[1] = 0; return 0; }
    L->buf[L->o] = 0;
    vb_clean_after(L->buf, L->o, L->size);
    /* a cut list counts as Windows' nSize - 2: without the cut item's NUL */
    return u16len(L->buf, L->full ? L->o - 1 : L->o);
}

/* Copies one value, cut to the buffer; returns its length in characters. */
static int put_value(char *buf, int size, const char *s, size_t n)
{
    size_t k = cut(buf, s, n, (size_t)size - 1);
    buf[k] = 0;
    vb_clean_after(buf, k, (size_t)size);
    return u16len(buf, k);
}

static int get_string(const char *app, const char *key, const char *def, char *buf, int size, const char *file)
{
    struct ini ini;
    struct line l;
    if (!buf || size <= 0) return 0;
    if (!def) def = "";
    size_t dlen = strlen(def);
    while (dlen && def[dlen - 1] == ' ') dlen--;
    int fd = -1;
    memset(&ini, 0, sizeof ini);
    if (file) fd = ini_open(file, O_RDONLY, &ini);
    int err = fd < 0 ? errno : 0;
    int r;
    if (!app) {
        struct list L = {buf, (size_t)size, 0, 0};
        size_t pos = 0;
        while (fd >= 0 && next_line(&ini, pos, &l)) {
            if (l.kind == L_SECTION) {
                /* a section that comes twice is listed once */
                int seen = 0;
                struct line m;
                size_t p2 = 0;
                while (p2 < l.start && next_line(&ini, p2, &m)) {
                    if (m.kind == L_SECTION && same(m.name, m.nlen, l.name, l.nlen)) { seen = 1; break; }
                    p2 = m.next;
                }
                if (!seen) list_add(&L, l.name, l.nlen);
            }
            pos = l.next;
        }
        r = list_end(&L);
    } else if (!key) {
        struct list L = {buf, (size_t)size, 0, 0};
        if (fd >= 0) {
            struct section s = find_section(&ini, app);
            size_t pos = s.body;
            while (s.found && pos < s.end && next_line(&ini, pos, &l)) {
                if (l.kind == L_KEY) list_add(&L, l.name, l.nlen);
                pos = l.next;
            }
        }
        r = list_end(&L);
    } else {
        struct section s;
        if (fd >= 0 && (s = find_section(&ini, app)).found && find_key(&ini, &s, key, &l)) {
            const char *v = l.val ? l.val : "";
            size_t n = l.vlen;
            if (n >= 2 && (v[0] == '"' || v[0] == '\'') && v[n - 1] == v[0]) v++, n -= 2;
            r = put_value(buf, size, v, n);
            err = 0;
        } else {
            r = put_value(buf, size, def, dlen);
            if (!err) err = ERROR_FILE_NOT_FOUND;
        }
    }
    ini_close(fd, &ini);
    errno = err;
    return r;
}

static int get_string_vb(const char *app, const char *key, const char *def, char *buf, int size, const char *file)
{
    int r = get_string(app, key, def, buf, size, file), e = errno;
    vb_keep(app); vb_keep(key); vb_keep(def); vb_keep(file);
    errno = e;
    return r;
}
EXPORT int GetPrivateProfileStringA(const char *app, const char *key, const char *def, char *buf, int size, const char *file)
{
    return get_string_vb(app, key, def, buf, size, file);
}
EXPORT int GetPrivateProfileString(const char *app, const char *key, const char *def, char *buf, int size, const char *file)
{
    return get_string_vb(app, key, def, buf, size, file);
}

static int get_int(const char *app, const char *key, int def, const char *file)
{
    char buf[64];
    if (!app || !key) return 0;
    if (get_string(app, key, "", buf, sizeof buf, file) == 0) return def;
    const char *p = buf;
    while (*p == ' ' || *p == '\t') p++;
    return (int)strtol(p, NULL, 10);
}

static int get_int_vb(const char *app, const char *key, int def, const char *file)
{
    int r = get_int(app, key, def, file), e = errno;
    vb_keep(app); vb_keep(key); vb_keep(file);
    errno = e;
    return r;
}

EXPORT int GetPrivateProfileIntA(const char *app, const char *key, int def, const char *file) { return get_int_vb(app, key, def, file); }
EXPORT int GetPrivateProfileInt(const char *app, const char *key, int def, const char *file) { return get_int_vb(app, key, def, file); }
EXPORT int GetPrivateProfileint(const char *app, const char *key, int def, const char *file) { return get_int_vb(app, key, def, file); }

/* Replaces [a,b) of the text by s. */
static void text_splice(struct ini *ini, size_t a, size_t b, const char *s)
{
    size_t sn = strlen(s);
    char *t = malloc(ini->n - (b - a) + sn + 1);
    memcpy(t, ini->t, a);
    memcpy(t + a, s, sn);
    memcpy(t + a + sn, ini->t + b, ini->n - b);
    ini->n = ini->n - (b - a) + sn;
    t[ini->n] = 0;
    free(ini->t);
    ini->t = t;
}

static char *cat3(const char *a, const char *b, const char *c)
{
    char *r = malloc(strlen(a) + strlen(b) + strlen(c) + 1);
    strcpy(r, a); strcat(r, b); strcat(r, c);
    return r;
}

/* Where a new line goes at the end of the file, after a line end. */
static size_t end_with_line(struct ini *ini)
{
    if (ini->n && ini->t[ini->n - 1] != '\n') text_splice(ini, ini->n, ini->n, ini->nl);
    return ini->n;
}

/* The lines "key=value\0key=value\0\0" as the text of a section. */
static char *section_text(const char *lines, const char *nl)
{
    size_t total = 1;
    for (const char *p = lines; *p; p += strlen(p) + 1) total += strlen(p) + strlen(nl);
    char *body = malloc(total);
    body[0] = 0;
    for (const char *p = lines; *p; p += strlen(p) + 1) { strcat(body, p); strcat(body, nl); }
    return body;
}

/* whole: the section gets lines (NULL removes it); else key/val set or
   remove (val NULL) one key, or key NULL removes the section. */
static int write_profile(const char *app, const char *key, const char *val, const char *lines, int whole, const char *file)
{
    struct ini ini;
    if (!file) { errno = ERROR_FILE_NOT_FOUND; return 0; }
    int creating = whole ? lines != NULL : (key && val);
    int fd = ini_open(file, creating ? O_RDWR | O_CREAT : O_RDWR, &ini);
    if (fd < 0) {
        int e = errno;
        if (!creating && e == ERROR_FILE_NOT_FOUND) { errno = 0; return 1; }
        errno = e;
        return 0;
    }
    struct section s = find_section(&ini, app);
    struct line l;
    int changed = 1;
    char *body = whole && lines ? section_text(lines, ini.nl) : NULL;
    if (whole || !key) {
        if (s.found) {
            if (body) text_splice(&ini, s.body, s.end, body);
            else text_splice(&ini, s.head, s.end, "");
        } else if (body) {
            size_t at = end_with_line(&ini);
            char *head = cat3(at ? ini.nl : "", "[", app);
            char *all = cat3(head, "]", ini.nl);
            char *t = cat3(all, body, "");
            text_splice(&ini, at, at, t);
            free(head); free(all); free(t);
        } else changed = 0;
    } else if (!val) {
        if (s.found && find_key(&ini, &s, key, &l)) text_splice(&ini, l.start, l.next, "");
        else changed = 0;
    } else if (s.found && find_key(&ini, &s, key, &l)) {
        char name[WP_MAX];
        snprintf(name, sizeof name, "%.*s", (int)l.nlen, l.name);
        char *t = cat3(name, "=", val);
        text_splice(&ini, l.start, l.end, t);
        free(t);
    } else {
        char *kv = cat3(key, "=", val);
        char *t = cat3(kv, ini.nl, "");
        if (s.found) {
            size_t at = s.append;
            if (at == ini.n) at = end_with_line(&ini);
            text_splice(&ini, at, at, t);
        } else {
            size_t at = end_with_line(&ini);
            char *head = cat3(at ? ini.nl : "", "[", app);
            char *h2 = cat3(head, "]", ini.nl);
            char *all = cat3(h2, t, "");
            text_splice(&ini, at, at, all);
            free(head); free(h2); free(all);
        }
        free(kv); free(t);
    }
    free(body);
    int ok = !changed || ini_write(fd, &ini);
    ini_close(fd, &ini);
    errno = ok ? 0 : ERROR_ACCESS_DENIED;
    return ok;
}

static int write_string(const char *app, const char *key, const char *val, const char *file)
{
    if (!app) return !key && !val;   /* all NULL: Windows flushes its cache */
    int r = write_profile(app, key, val, NULL, 0, file), e = errno;
    vb_keep(app); vb_keep(key); vb_keep(val); vb_keep(file);
    errno = e;
    return r;
}

EXPORT int WritePrivateProfileStringA(const char *app, const char *key, const char *val, const char *file) { return write_string(app, key, val, file); }
EXPORT int WritePrivateProfileString(const char *app, const char *key, const char *val, const char *file) { return write_string(app, key, val, file); }

/* The section's new content is "key=value\0key=value\0\0"; NULL removes it. */
static int write_section(const char *app, const char *lines, const char *file)
{
    if (!app) return 0;
    int r = write_profile(app, NULL, NULL, lines, 1, file), e = errno;
    vb_keep(app); vb_keep(file);
    errno = e;
    return r;
}

EXPORT int WritePrivateProfileSectionA(const char *app, const char *lines, const char *file) { return write_section(app, lines, file); }
EXPORT int WritePrivateProfileSection(const char *app, const char *lines, const char *file) { return write_section(app, lines, file); }

/* -------------------------------------------------------------- folders */

/* "C:\Windows" style folders: the length copied, or the size needed. */
EXPORT int GetWindowsDirectoryA(char *buf, int n) { return put_or_need(buf, n, windows_dir()); }
EXPORT int GetWindowsDirectory(char *buf, int n) { return GetWindowsDirectoryA(buf, n); }

EXPORT int GetSystemDirectoryA(char *buf, int n)
{
    char p[WP_MAX];
    snprintf(p, sizeof p, "%s\\System32", windows_dir());
    return put_or_need(buf, n, p);
}
EXPORT int GetSystemDirectory(char *buf, int n) { return GetSystemDirectoryA(buf, n); }

/* Windows' order: TMP, TEMP, USERPROFILE, then the Windows folder's Temp; ends with '\'. */
EXPORT int GetTempPathA(int n, char *buf)
{
    const char *names[] = {"TMP", "TEMP", "USERPROFILE"};
    char p[WP_MAX] = "";
    for (int i = 0; i < 3 && !*p; i++) {
        const char *v = getenv(names[i]);
        if (v && *v) snprintf(p, sizeof p, "%s", v);
    }
    if (!*p) snprintf(p, sizeof p, "%s\\Temp", windows_dir());
    size_t len = strlen(p);
    if (p[len - 1] != '\\' && p[len - 1] != '/' && len + 1 < sizeof p) strcat(p, "\\");
    return put_or_need(buf, n, p);
}
EXPORT int GetTempPath(int n, char *buf) { return GetTempPathA(n, buf); }

/* Names are matched without regard to case, as on Windows. */
EXPORT int GetEnvironmentVariableA(const char *name, char *buf, int n)
{
    size_t len = name ? strlen(name) : 0;
    for (char **e = environ; name && e && *e; e++) {
        if (strncasecmp(*e, name, len) == 0 && (*e)[len] == '=') {
            errno = 0;
            return put_or_need(buf, n, *e + len + 1);
        }
    }
    errno = ERROR_ENVVAR_NOT_FOUND;
    return 0;
}
EXPORT int GetEnvironmentVariable(const char *name, char *buf, int n) { return GetEnvironmentVariableA(name, buf, n); }

EXPORT int GetDiskFreeSpaceA(const char *root, int *spc, int *bps, int *freec, int *totalc)
{
    char p[WP_MAX];
    struct statvfs v;
    wp_resolve(root ? root : "\\", p, sizeof p);
    if (statvfs(p, &v) < 0) { errno = ERROR_PATH_NOT_FOUND; return 0; }
    unsigned long long cl = 4096, f = (unsigned long long)v.f_bavail * v.f_frsize / cl,
                       t = (unsigned long long)v.f_blocks * v.f_frsize / cl;
    if (spc) *spc = 8;
    if (bps) *bps = 512;
    if (freec) *freec = f > 0x7FFFFFFF ? 0x7FFFFFFF : (int)f;
    if (totalc) *totalc = t > 0x7FFFFFFF ? 0x7FFFFFFF : (int)t;
    return 1;
}
EXPORT int GetDiskFreeSpace(const char *root, int *spc, int *bps, int *freec, int *totalc) { return GetDiskFreeSpaceA(root, spc, bps, freec, totalc); }

/* -------------------------------------------------------------- version */

struct osversion {
    int size, major, minor, build, platform;
    char csd[128];
    short spmajor, spminor, suite;
    unsigned char product, reserved;
};

/* What Windows 8 and later answer a program without a manifest: 6.2.9200, NT. */
EXPORT int GetVersionExA(struct osversion *v)
{
    if (!v || (v->size != 148 && v->size != 156)) { errno = 122; return 0; }
    int size = v->size;
    memset(v, 0, (size_t)size);
    v->size = size;
    v->major = 6;
    v->minor = 2;
    v->build = 9200;
    v->platform = 2;
    if (size == 156) v->product = 1;
    return 1;
}
EXPORT int GetVersionEx(struct osversion *v) { return GetVersionExA(v); }

EXPORT int GetCurrentProcess(void) { return -1; }

/* A 64-bit process here: not a 32-bit one under WOW64. */
EXPORT int IsWow64Process(int process, int *wow64)
{
    (void)process;
    if (wow64) *wow64 = 0;
    return 1;
}

/* Modules are these stand-ins: a handle for each one that exists. */
EXPORT int GetModuleHandleA(const char *name)
{
    char lib[256];
    if (!name) return 0x400000;
    snprintf(lib, sizeof lib, "lib%s", name);
    char *dot = strrchr(lib, '.');
    if (dot && strcasecmp(dot, ".dll") == 0) *dot = 0;
    for (char *c = lib; *c; c++) *c = (char)tolower((unsigned char)*c);
    strcat(lib, ".so");
    void *h = dlopen(lib, RTLD_LAZY | RTLD_NOLOAD);
    if (!h) h = dlopen(lib, RTLD_LAZY);
    if (!h) { errno = 126; return 0; }
    return (int)(((uintptr_t)h >> 4) & 0x7FFFFFF0) | 0x10;
}
EXPORT int GetModuleHandle(const char *name) { return GetModuleHandleA(name); }

/* Non-zero when the function exists among the stand-ins (a VB program only tests it). */
EXPORT int GetProcAddress(int module, const char *name)
{
    (void)module;
    void *f = name ? dlsym(RTLD_DEFAULT, name) : NULL;
    Dl_info self;
    if (!f && name && dladdr((void *)GetProcAddress, &self)) {
        void *h = dlopen(self.dli_fname, RTLD_LAZY | RTLD_NOLOAD);
        if (h) f = dlsym(h, name);
    }
    if (!f) { errno = 127; return 0; }
    int r = (int)((uintptr_t)f & 0x7FFFFFFF);
    return r ? r : 1;
}

/* ---------------------------------------------------------------- times */

EXPORT int GetTickCount(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return (int)(unsigned)(ts.tv_sec * 1000ULL + (unsigned long long)ts.tv_nsec / 1000000ULL);
}

EXPORT void Sleep(int ms)
{
    struct timespec ts = {ms / 1000, (long)(ms % 1000) * 1000000L};
    while (nanosleep(&ts, &ts) < 0 && errno == EINTR) {}
}

/* Ticks of 100 ns, as Windows 10 counts them. */
EXPORT int QueryPerformanceFrequency(long long *f)
{
    if (f) *f = 10000000LL;
    return 1;
}
EXPORT int QueryPerformanceCounter(long long *c)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    if (c) *c = ts.tv_sec * 10000000LL + ts.tv_nsec / 100;
    return 1;
}

struct filetime { unsigned low, high; };
struct systemtime { short year, month, dayofweek, day, hour, minute, second, ms; };
#define EPOCH_1601 116444736000000000LL

static long long ft64(const struct filetime *f) { return (long long)((unsigned long long)f->high << 32 | f->low); }
static void set_ft(struct filetime *f, long long v) { f->low = (unsigned)v; f->high = (unsigned)((unsigned long long)v >> 32); }
static long long ft_of(struct timespec t) { return EPOCH_1601 + t.tv_sec * 10000000LL + t.tv_nsec / 100; }
static struct timespec ts_of(long long v)
{
    struct timespec t;
    v -= EPOCH_1601;
    t.tv_sec = v / 10000000LL;
    t.tv_nsec = (v % 10000000LL) * 100;
    if (t.tv_nsec < 0) t.tv_sec--, t.tv_nsec += 1000000000L;
    return t;
}

static long offset_at(time_t t)
{
    struct tm tm;
    localtime_r(&t, &tm);
    return tm.tm_gmtoff;
}

EXPORT int FileTimeToLocalFileTime(const struct filetime *in, struct filetime *out)
{
    long long v = ft64(in);
    set_ft(out, v + offset_at(ts_of(v).tv_sec) * 10000000LL);
    return 1;
}

EXPORT int LocalFileTimeToFileTime(const struct filetime *in, struct filetime *out)
{
    long long v = ft64(in);
    long off = offset_at(ts_of(v).tv_sec);
    off = offset_at(ts_of(v - off * 10000000LL).tv_sec);
    set_ft(out, v - off * 10000000LL);
    return 1;
}

EXPORT int FileTimeToSystemTime(const struct filetime *in, struct systemtime *st)
{
    struct timespec t = ts_of(ft64(in));
    struct tm tm;
    gmtime_r(&t.tv_sec, &tm);
    st->year = (short)(tm.tm_year + 1900);
    st->month = (short)(tm.tm_mon + 1);
    st->dayofweek = (short)tm.tm_wday;
    st->day = (short)tm.tm_mday;
    st->hour = (short)tm.tm_hour;
    st->minute = (short)tm.tm_min;
    st->second = (short)tm.tm_sec;
    st->ms = (short)(t.tv_nsec / 1000000L);
    return 1;
}

EXPORT int SystemTimeToFileTime(const struct systemtime *st, struct filetime *out)
{
    struct tm tm = {0};
    if (st->month < 1 || st->month > 12 || st->day < 1 || st->day > 31 || st->hour > 23 || st->minute > 59 || st->second > 59) {
        errno = 87;
        return 0;
    }
    tm.tm_year = st->year - 1900;
    tm.tm_mon = st->month - 1;
    tm.tm_mday = st->day;
    tm.tm_hour = st->hour;
    tm.tm_min = st->minute;
    tm.tm_sec = st->second;
    struct timespec t = {timegm(&tm), st->ms * 1000000L};
    set_ft(out, ft_of(t));
    return 1;
}

/* MS-DOS date and time, taken as they are (local time in, local file time out). */
EXPORT int DosDateTimeToFileTime(int date, int time, struct filetime *out)
{
    struct systemtime st = {(short)(1980 + ((date >> 9) & 0x7F)), (short)((date >> 5) & 0xF), 0, (short)(date & 0x1F),
                            (short)((time >> 11) & 0x1F), (short)((time >> 5) & 0x3F), (short)((time & 0x1F) * 2), 0};
    return SystemTimeToFileTime(&st, out);
}

/* -------------------------------------------------------------- handles */

#define HANDLES 256
#define HBASE 0x1000
static struct { int used, fd; pid_t pid; } handles[HANDLES];

static int new_handle(int fd, pid_t pid)
{
    for (int i = 0; i < HANDLES; i++)
        if (!handles[i].used) {
            handles[i].used = 1;
            handles[i].fd = fd;
            handles[i].pid = pid;
            return HBASE + i * 4;
        }
    errno = 4;  /* ERROR_TOO_MANY_OPEN_FILES */
    return -1;
}

static int handle_fd(int h)
{
    int i = (h - HBASE) / 4;
    if (h < HBASE || i >= HANDLES || !handles[i].used || handles[i].fd < 0) { errno = ERROR_INVALID_HANDLE; return -1; }
    return handles[i].fd;
}

#define GENERIC_READ 0x80000000u
#define GENERIC_WRITE 0x40000000u
#define FILE_FLAG_BACKUP_SEMANTICS 0x02000000

EXPORT int CreateFileA(const char *name, unsigned access, int share, void *sa, int disposition, int flags, int tmpl)
{
    (void)share; (void)sa; (void)tmpl;
    char p[WP_MAX];
    if (!name) { errno = ERROR_PATH_NOT_FOUND; return -1; }
    wp_resolve(name, p, sizeof p);
    int o = (access & GENERIC_WRITE) ? ((access & GENERIC_READ) ? O_RDWR : O_WRONLY) : O_RDONLY;
    switch (disposition) {
    case 1: o |= O_CREAT | O_EXCL; break;   /* CREATE_NEW */
    case 2: o |= O_CREAT | O_TRUNC; break;  /* CREATE_ALWAYS */
    case 4: o |= O_CREAT; break;            /* OPEN_ALWAYS */
    case 5: o |= O_TRUNC; break;            /* TRUNCATE_EXISTING */
    default: break;                         /* OPEN_EXISTING */
    }
    struct stat st;
    if (stat(p, &st) == 0 && S_ISDIR(st.st_mode)) {
        if (!(flags & FILE_FLAG_BACKUP_SEMANTICS)) { errno = ERROR_ACCESS_DENIED; return -1; }
        o = O_RDONLY | O_DIRECTORY;
    }
    int fd = open(p, o | O_CLOEXEC, 0666);
    if (fd < 0) {
        errno = errno == ENOENT ? ERROR_FILE_NOT_FOUND : errno == EEXIST ? 80 : ERROR_ACCESS_DENIED;
        return -1;
    }
    int h = new_handle(fd, 0);
    if (h < 0) close(fd);
    return h;
}
EXPORT int CreateFile(const char *name, unsigned access, int share, void *sa, int disposition, int flags, int tmpl)
{
    return CreateFileA(name, access, share, sa, disposition, flags, tmpl);
}

EXPORT int GetFileTime(int h, struct filetime *created, struct filetime *accessed, struct filetime *written)
{
    struct stat st;
    int fd = handle_fd(h);
    if (fd < 0 || fstat(fd, &st) < 0) return 0;
    if (created) set_ft(created, ft_of(st.st_ctim));
    if (accessed) set_ft(accessed, ft_of(st.st_atim));
    if (written) set_ft(written, ft_of(st.st_mtim));
    return 1;
}

/* The size of an open file: low 32 bits returned, high ones in *high. */
EXPORT unsigned GetFileSize(int h, unsigned *high)
{
    struct stat st;
    int fd = handle_fd(h);
    if (fd < 0 || fstat(fd, &st) < 0) return 0xFFFFFFFFu;
    if (high) *high = (unsigned)((unsigned long long)st.st_size >> 32);
    return (unsigned)st.st_size;
}

/* A time left at zero stays as it is. */
EXPORT int SetFileTime(int h, const struct filetime *created, const struct filetime *accessed, const struct filetime *written)
{
    (void)created;
    int fd = handle_fd(h);
    if (fd < 0) return 0;
    struct timespec t[2] = {{0, UTIME_OMIT}, {0, UTIME_OMIT}};
    if (accessed && ft64(accessed)) t[0] = ts_of(ft64(accessed));
    if (written && ft64(written)) t[1] = ts_of(ft64(written));
    if (futimens(fd, t) < 0) { errno = ERROR_ACCESS_DENIED; return 0; }
    return 1;
}

EXPORT int OpenProcess(int access, int inherit, int pid)
{
    (void)access; (void)inherit;
    if (pid <= 0 || kill(pid, 0) < 0) { errno = 87; return 0; }
    return new_handle(-1, pid);
}

EXPORT int CloseHandle(int h)
{
    int i = (h - HBASE) / 4;
    if (h < HBASE || i >= HANDLES || !handles[i].used) { errno = ERROR_INVALID_HANDLE; return 0; }
    if (handles[i].fd >= 0) close(handles[i].fd);
    handles[i].used = 0;
    return 1;
}

/* --------------------------------------------------------------- memory */

/* Memory handed out as a 32-bit number (VB's Integer holds it): below 2 GB. */
EXPORT int GlobalAlloc(int flags, int size)
{
    (void)flags;
    size_t n = (size_t)(size > 0 ? size : 0) + 16;
    char *p = mmap(NULL, n, PROT_READ | PROT_WRITE, MAP_PRIVATE | MAP_ANONYMOUS | MAP_32BIT, -1, 0);
    if (p == MAP_FAILED) { errno = ERROR_NOT_ENOUGH_MEMORY; return 0; }
    *(size_t *)p = n;
    return (int)(uintptr_t)(p + 16);
}

EXPORT int GlobalFree(int h)
{
    if (!h) return 0;
    char *p = (char *)(uintptr_t)(unsigned)h - 16;
    munmap(p, *(size_t *)p);
    return 0;
}

EXPORT void RtlMoveMemory(void *dst, const void *src, int n)
{
    if (dst && src && n > 0) memmove(dst, src, (size_t)n);
}

EXPORT char *lstrcpyA(char *dst, const char *src)
{
    if (!dst || !src) return NULL;
    return strcpy(dst, src);
}
EXPORT char *lstrcpy(char *dst, const char *src) { return lstrcpyA(dst, src); }

EXPORT int lstrlenA(const char *s) { return s ? (int)strlen(s) : 0; }
EXPORT int lstrlen(const char *s) { return lstrlenA(s); }

#define FORMAT_MESSAGE_FROM_SYSTEM 0x1000

/* The text of a Windows error code (the C library's, for the codes it shares). */
EXPORT int FormatMessageA(int flags, const char *source, int id, int lang, char *buf, int n, void *args)
{
    (void)source; (void)lang; (void)args;
    char text[512];
    if (!(flags & FORMAT_MESSAGE_FROM_SYSTEM) || !buf || n <= 0) return 0;
    static const struct { int win, posix; } map[] = {
        {2, ENOENT}, {3, ENOENT}, {4, EMFILE}, {5, EACCES}, {6, EBADF}, {8, ENOMEM}, {32, EBUSY},
        {80, EEXIST}, {87, EINVAL}, {112, ENOSPC}, {1460, ETIMEDOUT}};
    const char *msg = NULL;
    for (size_t i = 0; i < sizeof map / sizeof map[0]; i++)
        if (map[i].win == id) msg = strerror(map[i].posix);
    if (msg) snprintf(text, sizeof text, "%s.\r\n", msg);
    else snprintf(text, sizeof text, "Error %d.\r\n", id);
    return put_value(buf, n, text, strlen(text));
}
EXPORT int FormatMessage(int flags, const char *source, int id, int lang, char *buf, int n, void *args)
{
    return FormatMessageA(flags, source, id, lang, buf, n, args);
}

/* ---- file attributes: read-only is the write bits of the file ---- */
EXPORT int SetFileAttributesA(const char *name, unsigned attr)
{
    char p[WP_MAX];
    struct stat st;
    if (!name) { errno = ERROR_PATH_NOT_FOUND; return 0; }
    wp_resolve(name, p, sizeof p);
    vb_keep(name);
    if (stat(p, &st) != 0) { errno = ERROR_FILE_NOT_FOUND; return 0; }
    if (chmod(p, (attr & 1) ? (st.st_mode & ~0222) : (st.st_mode | S_IWUSR)) != 0) { errno = ERROR_ACCESS_DENIED; return 0; }
    return 1;
}
EXPORT int SetFileAttributes(const char *name, unsigned attr) { return SetFileAttributesA(name, attr); }
