/* Stand-in for Windows' file names, loaded with LD_PRELOAD: the libc calls
   that Mono's file I/O makes take "c:\teltarex\x.ini" (also glued behind the
   current folder by Mono, "/cwd/c:\teltarex\x.ini"), "\\server\share\x",
   "sub\x" and names in another case, as Windows does (see winpath.h).
   A plain Linux path goes straight through. */
#define _GNU_SOURCE
#include "winpath.h"
#include <dlfcn.h>
#include <errno.h>
#include <fcntl.h>
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <sys/statfs.h>
#include <sys/statvfs.h>
#include <sys/time.h>
#include <unistd.h>
#include <utime.h>

#define EXPORT __attribute__((visibility("default")))

struct wp_libc wp_libc;

#define REAL(name) \
    static __typeof__(&name) real_##name; \
    if (!real_##name) real_##name = (__typeof__(&name))dlsym(RTLD_NEXT, #name)

static void init(void)
{
    if (!wp_libc.lstat) {
        wp_libc.mkdir = (__typeof__(wp_libc.mkdir))dlsym(RTLD_NEXT, "mkdir");
        wp_libc.opendir = (__typeof__(wp_libc.opendir))dlsym(RTLD_NEXT, "opendir");
        wp_libc.lstat = (__typeof__(wp_libc.lstat))dlsym(RTLD_NEXT, "lstat");
    }
}

/* After a failed lookup: 1 when the name, matched without regard to case,
   is another one worth trying again (in b). errno stays otherwise. */
static int again(const char *path, char *b, int w)
{
    int e = errno;
    if (e != ENOENT && e != ENOTDIR) return 0;
    if (wp_windows_side(path, b, w)) {
        char before[WP_MAX];
        strcpy(before, b);
        wp_fold(b);
        if (strcmp(before, b) != 0) return 1;
    }
    /* Mono drops the drive letter of "c:/x" before some calls (process start):
       an absolute name not found in Linux is tried on drive C:. */
    const char *r = wp_root();
    size_t rn = strlen(r);
    if (!w && path[0] == '/' && !(strncmp(path, r, rn) == 0 && (path[rn] == '/' || !path[rn]))
        && strlen(path) + rn + 3 < WP_MAX) {
        snprintf(b, WP_MAX, "%s/c%s", r, path);
        wp_fold(b);
        struct stat st;
        if (wp_libc.lstat(b, &st) == 0) return 1;
        strcpy(b, path);
    }
    errno = e;
    return 0;
}

/* Before creating: reuse the folders (and file) that exist in another case. */
static void for_create(const char *path, char *b, int w)
{
    int e = errno;
    if (wp_windows_side(path, b, w)) wp_fold(b);
    errno = e;
}

/* A name relative to a directory other than the current folder is left alone. */
static int at_plain(int dirfd, const char *path)
{
    return dirfd != AT_FDCWD && path && path[0] != '/';
}

#define LOOKUP(T, FAILED, CALL)                                   \
    init();                                                       \
    if (!path) { T r0_ = CALL0; return r0_; }                     \
    char b_[WP_MAX];                                              \
    int w_ = wp_translate(path, b_, WP_MAX);                      \
    T r_ = CALL;                                                  \
    if ((FAILED) && again(path, b_, w_)) r_ = CALL;               \
    return r_;

#define CREATE(T, CALL)                                           \
    init();                                                       \
    if (!path) { T r0_ = CALL0; return r0_; }                     \
    char b_[WP_MAX];                                              \
    int w_ = wp_translate(path, b_, WP_MAX);                      \
    for_create(path, b_, w_);                                     \
    return CALL;

static int mode_creates(const char *mode)
{
    return mode && (strchr(mode, 'w') || strchr(mode, 'a'));
}

/* ---- open ---- */
#define CALL0 real_open(path, flags, m)
EXPORT int open(const char *path, int flags, ...)
{
    mode_t m = 0;
    if (flags & (O_CREAT | O_TMPFILE)) { va_list ap; va_start(ap, flags); m = va_arg(ap, mode_t); va_end(ap); }
    REAL(open);
    if (flags & O_CREAT) { CREATE(int, real_open(b_, flags, m)) }
    LOOKUP(int, r_ < 0, real_open(b_, flags, m))
}
#undef CALL0
#define CALL0 real_open64(path, flags, m)
EXPORT int open64(const char *path, int flags, ...)
{
    mode_t m = 0;
    if (flags & (O_CREAT | O_TMPFILE)) { va_list ap; va_start(ap, flags); m = va_arg(ap, mode_t); va_end(ap); }
    REAL(open64);
    if (flags & O_CREAT) { CREATE(int, real_open64(b_, flags, m)) }
    LOOKUP(int, r_ < 0, real_open64(b_, flags, m))
}
#undef CALL0
#define CALL0 real_openat(dirfd, path, flags, m)
EXPORT int openat(int dirfd, const char *path, int flags, ...)
{
    mode_t m = 0;
    if (flags & (O_CREAT | O_TMPFILE)) { va_list ap; va_start(ap, flags); m = va_arg(ap, mode_t); va_end(ap); }
    REAL(openat);
    if (at_plain(dirfd, path)) return real_openat(dirfd, path, flags, m);
    if (flags & O_CREAT) { CREATE(int, real_openat(dirfd, b_, flags, m)) }
    LOOKUP(int, r_ < 0, real_openat(dirfd, b_, flags, m))
}
#undef CALL0
#define CALL0 real_openat64(dirfd, path, flags, m)
EXPORT int openat64(int dirfd, const char *path, int flags, ...)
{
    mode_t m = 0;
    if (flags & (O_CREAT | O_TMPFILE)) { va_list ap; va_start(ap, flags); m = va_arg(ap, mode_t); va_end(ap); }
    REAL(openat64);
    if (at_plain(dirfd, path)) return real_openat64(dirfd, path, flags, m);
    if (flags & O_CREAT) { CREATE(int, real_openat64(dirfd, b_, flags, m)) }
    LOOKUP(int, r_ < 0, real_openat64(dirfd, b_, flags, m))
}
#undef CALL0
/* The checked forms the C library's fortified callers use (no O_CREAT). */
#define CALL0 real___open_2(path, flags)
int __open_2(const char *, int);
EXPORT int __open_2(const char *path, int flags) { REAL(__open_2); LOOKUP(int, r_ < 0, real___open_2(b_, flags)) }
#undef CALL0
#define CALL0 real___open64_2(path, flags)
int __open64_2(const char *, int);
EXPORT int __open64_2(const char *path, int flags) { REAL(__open64_2); LOOKUP(int, r_ < 0, real___open64_2(b_, flags)) }
#undef CALL0
#define CALL0 real_creat(path, m)
EXPORT int creat(const char *path, mode_t m) { REAL(creat); CREATE(int, real_creat(b_, m)) }
#undef CALL0
#define CALL0 real_creat64(path, m)
EXPORT int creat64(const char *path, mode_t m) { REAL(creat64); CREATE(int, real_creat64(b_, m)) }
#undef CALL0
#define CALL0 real_fopen(path, mode)
EXPORT FILE *fopen(const char *path, const char *mode)
{
    REAL(fopen);
    if (mode_creates(mode)) { CREATE(FILE *, real_fopen(b_, mode)) }
    LOOKUP(FILE *, !r_, real_fopen(b_, mode))
}
#undef CALL0
#define CALL0 real_fopen64(path, mode)
EXPORT FILE *fopen64(const char *path, const char *mode)
{
    REAL(fopen64);
    if (mode_creates(mode)) { CREATE(FILE *, real_fopen64(b_, mode)) }
    LOOKUP(FILE *, !r_, real_fopen64(b_, mode))
}
#undef CALL0
#define CALL0 real_freopen(path, mode, f)
EXPORT FILE *freopen(const char *path, const char *mode, FILE *f)
{
    REAL(freopen);
    if (mode_creates(mode)) { CREATE(FILE *, real_freopen(b_, mode, f)) }
    LOOKUP(FILE *, !r_, real_freopen(b_, mode, f))
}
#undef CALL0

/* ---- status ---- */
#define CALL0 real_stat(path, st)
EXPORT int stat(const char *path, struct stat *st) { REAL(stat); LOOKUP(int, r_ < 0, real_stat(b_, st)) }
#undef CALL0
#define CALL0 real_stat64(path, st)
EXPORT int stat64(const char *path, struct stat64 *st) { REAL(stat64); LOOKUP(int, r_ < 0, real_stat64(b_, st)) }
#undef CALL0
#define CALL0 real_lstat(path, st)
EXPORT int lstat(const char *path, struct stat *st) { REAL(lstat); LOOKUP(int, r_ < 0, real_lstat(b_, st)) }
#undef CALL0
#define CALL0 real_lstat64(path, st)
EXPORT int lstat64(const char *path, struct stat64 *st) { REAL(lstat64); LOOKUP(int, r_ < 0, real_lstat64(b_, st)) }
#undef CALL0
#define CALL0 real_fstatat(dirfd, path, st, fl)
EXPORT int fstatat(int dirfd, const char *path, struct stat *st, int fl)
{
    REAL(fstatat);
    if (at_plain(dirfd, path)) return CALL0;
    LOOKUP(int, r_ < 0, real_fstatat(dirfd, b_, st, fl))
}
#undef CALL0
#define CALL0 real_fstatat64(dirfd, path, st, fl)
EXPORT int fstatat64(int dirfd, const char *path, struct stat64 *st, int fl)
{
    REAL(fstatat64);
    if (at_plain(dirfd, path)) return CALL0;
    LOOKUP(int, r_ < 0, real_fstatat64(dirfd, b_, st, fl))
}
#undef CALL0
#define CALL0 real_access(path, m)
EXPORT int access(const char *path, int m) { REAL(access); LOOKUP(int, r_ < 0, real_access(b_, m)) }
#undef CALL0
#define CALL0 real_euidaccess(path, m)
EXPORT int euidaccess(const char *path, int m) { REAL(euidaccess); LOOKUP(int, r_ < 0, real_euidaccess(b_, m)) }
#undef CALL0
#define CALL0 real_faccessat(dirfd, path, m, fl)
EXPORT int faccessat(int dirfd, const char *path, int m, int fl)
{
    REAL(faccessat);
    if (at_plain(dirfd, path)) return CALL0;
    LOOKUP(int, r_ < 0, real_faccessat(dirfd, b_, m, fl))
}
#undef CALL0
#define CALL0 real_statvfs(path, s)
EXPORT int statvfs(const char *path, struct statvfs *s) { REAL(statvfs); LOOKUP(int, r_ < 0, real_statvfs(b_, s)) }
#undef CALL0
#define CALL0 real_statvfs64(path, s)
EXPORT int statvfs64(const char *path, struct statvfs64 *s) { REAL(statvfs64); LOOKUP(int, r_ < 0, real_statvfs64(b_, s)) }
#undef CALL0
#define CALL0 real_statfs(path, s)
EXPORT int statfs(const char *path, struct statfs *s) { REAL(statfs); LOOKUP(int, r_ < 0, real_statfs(b_, s)) }
#undef CALL0
#define CALL0 real_statfs64(path, s)
EXPORT int statfs64(const char *path, struct statfs64 *s) { REAL(statfs64); LOOKUP(int, r_ < 0, real_statfs64(b_, s)) }
#undef CALL0
#define CALL0 real_readlink(path, buf, n)
EXPORT ssize_t readlink(const char *path, char *buf, size_t n) { REAL(readlink); LOOKUP(ssize_t, r_ < 0, real_readlink(b_, buf, n)) }
#undef CALL0
#define CALL0 real_realpath(path, out)
EXPORT char *realpath(const char *path, char *out) { REAL(realpath); LOOKUP(char *, !r_, real_realpath(b_, out)) }
#undef CALL0
#define CALL0 real_canonicalize_file_name(path)
EXPORT char *canonicalize_file_name(const char *path) { REAL(canonicalize_file_name); LOOKUP(char *, !r_, real_canonicalize_file_name(b_)) }
#undef CALL0

/* ---- changes ---- */
#define CALL0 real_chmod(path, m)
EXPORT int chmod(const char *path, mode_t m) { REAL(chmod); LOOKUP(int, r_ < 0, real_chmod(b_, m)) }
#undef CALL0
#define CALL0 real_chown(path, u, g)
EXPORT int chown(const char *path, uid_t u, gid_t g) { REAL(chown); LOOKUP(int, r_ < 0, real_chown(b_, u, g)) }
#undef CALL0
#define CALL0 real_lchown(path, u, g)
EXPORT int lchown(const char *path, uid_t u, gid_t g) { REAL(lchown); LOOKUP(int, r_ < 0, real_lchown(b_, u, g)) }
#undef CALL0
#define CALL0 real_utime(path, t)
EXPORT int utime(const char *path, const struct utimbuf *t) { REAL(utime); LOOKUP(int, r_ < 0, real_utime(b_, t)) }
#undef CALL0
#define CALL0 real_utimes(path, t)
EXPORT int utimes(const char *path, const struct timeval t[2]) { REAL(utimes); LOOKUP(int, r_ < 0, real_utimes(b_, t)) }
#undef CALL0
#define CALL0 real_lutimes(path, t)
EXPORT int lutimes(const char *path, const struct timeval t[2]) { REAL(lutimes); LOOKUP(int, r_ < 0, real_lutimes(b_, t)) }
#undef CALL0
#define CALL0 real_utimensat(dirfd, path, t, fl)
EXPORT int utimensat(int dirfd, const char *path, const struct timespec t[2], int fl)
{
    REAL(utimensat);
    if (at_plain(dirfd, path)) return CALL0;
    LOOKUP(int, r_ < 0, real_utimensat(dirfd, b_, t, fl))
}
#undef CALL0
#define CALL0 real_truncate(path, len)
EXPORT int truncate(const char *path, off_t len) { REAL(truncate); LOOKUP(int, r_ < 0, real_truncate(b_, len)) }
#undef CALL0
#define CALL0 real_truncate64(path, len)
EXPORT int truncate64(const char *path, off64_t len) { REAL(truncate64); LOOKUP(int, r_ < 0, real_truncate64(b_, len)) }
#undef CALL0
#define CALL0 real_unlink(path)
EXPORT int unlink(const char *path) { REAL(unlink); LOOKUP(int, r_ < 0, real_unlink(b_)) }
#undef CALL0
#define CALL0 real_remove(path)
EXPORT int remove(const char *path) { REAL(remove); LOOKUP(int, r_ < 0, real_remove(b_)) }
#undef CALL0
#define CALL0 real_rmdir(path)
EXPORT int rmdir(const char *path) { REAL(rmdir); LOOKUP(int, r_ < 0, real_rmdir(b_)) }
#undef CALL0
#define CALL0 real_chdir(path)
EXPORT int chdir(const char *path) { REAL(chdir); LOOKUP(int, r_ < 0, real_chdir(b_)) }
#undef CALL0
#define CALL0 real_opendir(path)
EXPORT DIR *opendir(const char *path) { REAL(opendir); LOOKUP(DIR *, !r_, real_opendir(b_)) }
#undef CALL0
#define CALL0 real_execve(path, argv, envp)
EXPORT int execve(const char *path, char *const argv[], char *const envp[]) { REAL(execve); LOOKUP(int, r_ < 0, real_execve(b_, argv, envp)) }
#undef CALL0
#define CALL0 real_execv(path, argv)
EXPORT int execv(const char *path, char *const argv[]) { REAL(execv); LOOKUP(int, r_ < 0, real_execv(b_, argv)) }
#undef CALL0

/* A folder made with missing parents gets them (Mono sees "a\b" as one name). */
EXPORT int mkdir(const char *path, mode_t m)
{
    REAL(mkdir);
    init();
    if (!path) return real_mkdir(path, m);
    char b[WP_MAX];
    int w = wp_translate(path, b, WP_MAX);
    for_create(path, b, w);
    int r = real_mkdir(b, m);
    if (r < 0 && errno == ENOENT && w) {
        wp_make_parents(b);
        r = real_mkdir(b, m);
    }
    return r;
}

/* Two names: the old one is looked up, the new one prepared as for a creation. */
#define TWO(fn, ...)                                                  \
    REAL(fn);                                                         \
    init();                                                           \
    if (!from || !to) return real_##fn(__VA_ARGS__);                  \
    char a[WP_MAX], b[WP_MAX];                                        \
    int wa = wp_translate(from, a, WP_MAX);                           \
    int wb = wp_translate(to, b, WP_MAX);                             \
    if (wp_windows_side(from, a, wa)) wp_fold(a);                     \
    for_create(to, b, wb);

EXPORT int rename(const char *from, const char *to) { TWO(rename, from, to) return real_rename(a, b); }
EXPORT int link(const char *from, const char *to) { TWO(link, from, to) return real_link(a, b); }
EXPORT int symlink(const char *from, const char *to)
{
    REAL(symlink);
    init();
    if (!to) return real_symlink(from, to);
    char b[WP_MAX];
    int wb = wp_translate(to, b, WP_MAX);
    for_create(to, b, wb);
    return real_symlink(from, b);
}
