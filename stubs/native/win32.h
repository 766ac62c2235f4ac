/* Shared by the stand-ins for the Windows DLLs (lib<name>.so): Mono passes
   an ANSI String as UTF-8 and a VB "ByVal s As String" buffer is written in
   place, its length counted in characters (what VB's Left(buf, n) takes). */
#ifndef WIN32_H
#define WIN32_H
#define _GNU_SOURCE
#include "winpath.h"
#include <errno.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <dirent.h>
#include <fcntl.h>
#include <sys/syscall.h>
#include <unistd.h>

#define EXPORT __attribute__((visibility("default")))
#define WINAPI_BOOL int

/* Win32 error codes handed back through errno (VB's Err.LastDllError). */
#define ERROR_FILE_NOT_FOUND 2
#define ERROR_PATH_NOT_FOUND 3
#define ERROR_ACCESS_DENIED 5
#define ERROR_INVALID_HANDLE 6
#define ERROR_NOT_ENOUGH_MEMORY 8
#define ERROR_MORE_DATA 234
#define ERROR_NO_MORE_ITEMS 259
#define ERROR_ENVVAR_NOT_FOUND 203

/* The core's own look-ups go straight to the system, past the layer (which
   would answer for a name in another case). */
static int sys_lstat(const char *p, struct stat *st) { return (int)syscall(SYS_newfstatat, AT_FDCWD, p, st, AT_SYMLINK_NOFOLLOW); }
static int sys_mkdir(const char *p, mode_t m) { return (int)syscall(SYS_mkdirat, AT_FDCWD, p, m); }
static DIR *sys_opendir(const char *p)
{
    int fd = (int)syscall(SYS_openat, AT_FDCWD, p, O_RDONLY | O_DIRECTORY | O_CLOEXEC);
    return fd < 0 ? NULL : fdopendir(fd);
}
struct wp_libc wp_libc = { sys_lstat, sys_mkdir, sys_opendir };

/* UTF-16 units in a UTF-8 text of len bytes. */
static inline int u16len(const char *s, size_t len)
{
    int n = 0;
    for (size_t i = 0; i < len; i++) {
        unsigned char c = (unsigned char)s[i];
        if ((c & 0xC0) != 0x80) n += (c >= 0xF0) ? 2 : 1;
    }
    return n;
}

/* Copies at most max bytes of s without cutting a character; returns the bytes copied. */
static inline size_t cut(char *dst, const char *s, size_t len, size_t max)
{
    if (len > max) {
        len = max;
        while (len > 0 && ((unsigned char)s[len] & 0xC0) == 0x80) len--;
    }
    memcpy(dst, s, len);
    return len;
}

/* Mono 6.8 copies every "ByVal s As String" of a VB Declare back after the
   call by decoding as many UTF-8 bytes as the string had characters: a text
   with accents comes back cut short, or throws ("Partial byte sequence").
   Each string the stand-in only reads is therefore rewritten in place, at
   the end, as the same number of plain letters (é -> e), so that the
   caller's variable keeps its length and no exception is thrown. */
static inline void vb_keep(const char *cs)
{
    static const char latin1[] = "AAAAAAACEEEEIIIIDNOOOOOxOUUUUYTsaaaaaaaceeeeiiiidnooooo/ouuuuyty";
    unsigned char *s = (unsigned char *)cs;
    size_t i, n, w = 0;
    if (!s) return;
    for (i = 0; s[i] && s[i] < 0x80; i++) {}
    if (!s[i]) return;
    n = strlen(cs);
    char *t = malloc(n + 1);
    for (i = 0; i < n;) {
        unsigned char c = s[i];
        if (c < 0x80) { t[w++] = (char)c; i++; continue; }
        size_t k = (c & 0xE0) == 0xC0 ? 2 : (c & 0xF0) == 0xE0 ? 3 : (c & 0xF8) == 0xF0 ? 4 : 1;
        unsigned u = k == 2 && i + 1 < n ? (c & 0x1Fu) << 6 | (s[i + 1] & 0x3Fu) : 0;
        t[w++] = u >= 0xC0 && u <= 0xFF ? latin1[u - 0xC0] : '?';
        if (k == 4) t[w++] = '?';   /* two UTF-16 units */
        i += k;
    }
    memcpy(s, t, w);
    free(t);
}

/* After the text written in a buffer: no stray piece of an accented letter
   left from its former content (Mono would refuse to decode it). */
static inline void vb_clean_after(char *buf, size_t end, size_t size)
{
    for (size_t i = end + 1; i < size && ((unsigned char)buf[i] & 0xC0) == 0x80; i++) buf[i] = 0;
}

/* Windows' "copy into a buffer of n characters": the length copied when the
   text fits, else the size needed counting the final NUL. */
static inline int put_or_need(char *buf, int n, const char *s)
{
    size_t len = strlen(s);
    int need = u16len(s, len);
    if (!buf || n <= need) return need + 1;
    memcpy(buf, s, len + 1);
    vb_clean_after(buf, len, (size_t)n);
    return need;
}

/* Windows directory (C:\Windows) and its Linux folder, made when missing. */
static inline const char *windows_dir(void)
{
    static int made;
    if (!made) {
        char p[WP_MAX];
        wp_resolve("C:\\Windows\\Temp", p, sizeof p);
        wp_make_parents(p);
        wp_libc.mkdir(p, 0777);
        made = 1;
    }
    return "C:\\Windows";
}
#endif
