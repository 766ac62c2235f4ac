/* Core of the Windows file-name stand-in (see winpath.h). */
#define _GNU_SOURCE
#include "winpath.h"
#include <ctype.h>
#include <stdio.h>
#include <errno.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

static char root_buf[WP_MAX];
static size_t root_len;
static char root_real[WP_MAX];
static size_t root_real_len;

const char *wp_root(void)
{
    if (!root_len) {
        const char *r = getenv("WIN_DRIVE_ROOT");
        const char *home = getenv("HOME");
        if (r && *r)
            snprintf(root_buf, sizeof root_buf, "%s", r);
        else
            snprintf(root_buf, sizeof root_buf, "%s/.win_drive_root", home ? home : "/tmp");
        root_len = strlen(root_buf);
        while (root_len > 1 && root_buf[root_len - 1] == '/')
            root_buf[--root_len] = 0;
        if (!realpath(root_buf, root_real))
            strcpy(root_real, root_buf);
        root_real_len = strlen(root_real);
    }
    return root_buf;
}

static int under(const char *p, const char *r, size_t n)
{
    return strncmp(p, r, n) == 0 && (p[n] == '/' || p[n] == 0);
}

/* Letter of the drive the current folder lies on, 'c' when none. */
static char current_drive(void)
{
    char cwd[WP_MAX];
    wp_root();
    if (getcwd(cwd, sizeof cwd)) {
        const char *rest = NULL;
        if (under(cwd, root_buf, root_len)) rest = cwd + root_len;
        else if (under(cwd, root_real, root_real_len)) rest = cwd + root_real_len;
        if (rest && rest[0] == '/' && isalpha((unsigned char)rest[1]) && (rest[2] == '/' || rest[2] == 0))
            return (char)tolower((unsigned char)rest[1]);
    }
    return 'c';
}

/* Removes "." and resolves ".." without going above the first keep bytes. */
static void normalize(char *p, size_t keep)
{
    char *w = p + keep, *r = p + keep;
    while (*r) {
        if (*r == '/') {
            while (*r == '/') r++;
            if (w == p || w[-1] != '/') *w++ = '/';
            continue;
        }
        char *e = strchr(r, '/');
        size_t len = e ? (size_t)(e - r) : strlen(r);
        if (len == 1 && r[0] == '.') {
            r += len;
            continue;
        }
        if (len == 2 && r[0] == '.' && r[1] == '.') {
            /* drop the last component written */
            char *q = w;
            if (q > p + keep && q[-1] == '/') q--;
            while (q > p + keep && q[-1] != '/') q--;
            w = q;
            r += len;
            continue;
        }
        memmove(w, r, len);
        w += len;
        r += len;
    }
    if (w > p + keep + 1 && w[-1] == '/' && !(r > p && r[-1] == '/')) w--;
    *w = 0;
}

int wp_translate(const char *in, char *out, size_t n)
{
    const char *p, *rest = NULL;
    int unc = 0;
    char drive = 0;
    size_t len;

    if (!in) return 0;
    /* Fast path: a plain Linux path has no backslash and no "X:". */
    for (p = in; *p; p++)
        if (*p == '\\' || *p == ':') break;
    if (!*p) {
        snprintf(out, n, "%s", in);
        return 0;
    }
    /* Drive path as written, or glued by Mono behind the current folder. */
    if (isalpha((unsigned char)in[0]) && in[1] == ':') {
        drive = in[0];
        rest = in + 2;
    } else if (in[0] == '\\' && in[1] == '\\') {
        unc = 1;
        rest = in + 2;
    } else if (in[0] == '\\') {
        drive = current_drive();
        rest = in;
    } else {
        for (p = in; *p; p++) {
            if (p[0] == '/' && isalpha((unsigned char)p[1]) && p[2] == ':' &&
                (p[3] == '\\' || p[3] == '/' || p[3] == 0)) {
                drive = p[1];
                rest = p + 3;
                break;
            }
            if (p[0] == '/' && p[1] == '\\' && p[2] == '\\' && p[3] && p[3] != '\\') {
                unc = 1;
                rest = p + 3;
                break;
            }
            /* "\x" glued behind the current folder: the root of the current drive
               (elsewhere "/\" is taken as one separator: "/tmp/" & "\x"). */
            if (p[0] == '/' && p[1] == '\\' && p[2] != '\\') {
                char cwd[WP_MAX];
                size_t cl = (size_t)(p - in);
                if (getcwd(cwd, sizeof cwd) && strlen(cwd) == cl && strncmp(in, cwd, cl) == 0) {
                    drive = current_drive();
                    rest = p + 1;
                    break;
                }
            }
        }
    }
    wp_root();
    if (drive || unc) {
        int k = unc ? snprintf(out, n, "%s/unc/", root_buf)
                    : snprintf(out, n, "%s/%c/", root_buf, tolower((unsigned char)drive));
        size_t keep = (size_t)k - 1;
        snprintf(out + k, n - k, "%s", rest);
        for (char *q = out + k; *q; q++)
            if (*q == '\\') *q = '/';
        normalize(out, keep);
        return 1;
    }
    snprintf(out, n, "%s", in);
    len = strlen(out);
    int had = 0;
    for (size_t i = 0; i < len; i++)
        if (out[i] == '\\') { out[i] = '/'; had = 1; }
    return had;
}

int wp_windows_side(const char *in, const char *t, int was_windows)
{
    (void)in;
    if (was_windows) return 1;
    wp_root();
    if (t[0] == '/')
        return under(t, root_buf, root_len) || under(t, root_real, root_real_len);
    char cwd[WP_MAX];
    if (!getcwd(cwd, sizeof cwd)) return 0;
    return under(cwd, root_buf, root_len) || under(cwd, root_real, root_real_len);
}

static int exists(const char *p)
{
    struct stat st;
    return wp_libc.lstat(p, &st) == 0;
}

void wp_fold(char *path)
{
    char res[WP_MAX];
    size_t rl = 0;
    const char *p = path;
    int lost = 0;   /* a component was not found: keep the rest as written */

    if (exists(path)) return;
    if (*p == '/') {
        res[rl++] = '/';
        while (*p == '/') p++;
    }
    res[rl] = 0;
    while (*p) {
        const char *e = strchr(p, '/');
        size_t len = e ? (size_t)(e - p) : strlen(p);
        if (rl + len + 2 >= sizeof res) return;
        size_t start = rl;
        memcpy(res + rl, p, len);
        rl += len;
        res[rl] = 0;
        if (!lost && !exists(res)) {
            char dir[WP_MAX];
            if (start == 0) strcpy(dir, ".");
            else if (start == 1) strcpy(dir, "/");
            else { memcpy(dir, res, start - 1); dir[start - 1] = 0; }
            DIR *d = wp_libc.opendir(dir);
            int found = 0;
            if (d) {
                struct dirent *de;
                while ((de = readdir(d))) {
                    if (strlen(de->d_name) == len && strncasecmp(de->d_name, p, len) == 0) {
                        memcpy(res + start, de->d_name, len);
                        found = 1;
                        break;
                    }
                }
                closedir(d);
            }
            if (!found) lost = 1;
        }
        p += len;
        if (*p == '/') {
            res[rl++] = '/';
            res[rl] = 0;
            while (*p == '/') p++;
        }
    }
    strcpy(path, res);
}

void wp_make_parents(const char *path)
{
    char tmp[WP_MAX];
    snprintf(tmp, sizeof tmp, "%s", path);
    for (char *q = tmp + 1; *q; q++) {
        if (*q != '/') continue;
        *q = 0;
        if (!exists(tmp)) wp_libc.mkdir(tmp, 0777);
        *q = '/';
    }
}

void wp_resolve(const char *in, char *out, size_t n)
{
    int w = wp_translate(in, out, n);
    if (wp_windows_side(in, out, w)) wp_fold(out);
}
