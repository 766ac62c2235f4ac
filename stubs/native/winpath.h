/* Stand-in for Windows' file names on Linux: shared core of the file-name
   layer (libwinpath.so) and of the Win32 DLL stand-ins that take file names.
   Drive X: is the folder x under $WIN_DRIVE_ROOT, \\server\share is
   $WIN_DRIVE_ROOT/unc/server/share, '\' is '/', and a name not found as
   written is looked up without regard to case. */
#ifndef WINPATH_H
#define WINPATH_H
#include <stddef.h>
#include <dirent.h>
#include <sys/stat.h>

#define WP_MAX 4096

/* libc entry points the core uses; libwinpath.so points them at the next
   definitions (RTLD_NEXT), the other libraries at libc's. */
struct wp_libc {
    int (*lstat)(const char *, struct stat *);
    int (*mkdir)(const char *, mode_t);
    DIR *(*opendir)(const char *);
};
extern struct wp_libc wp_libc;

/* Root folder of the drives (no trailing '/'). */
const char *wp_root(void);
/* The Windows path turned into a Linux one in out: 1 if it was a Windows
   path (drive, UNC or backslash), 0 if it is a plain Linux path (copied). */
int wp_translate(const char *in, char *out, size_t n);
/* 1 if a path is to be matched without regard to case: translated, or
   under the drive root (a relative one through the current folder). */
int wp_windows_side(const char *in, const char *translated, int was_windows);
/* Rewrites path with each component that exists in another case. */
void wp_fold(char *path);
/* Makes the missing parent folders of path. */
void wp_make_parents(const char *path);
/* Full resolution used by the DLL stand-ins: translate, then fold. */
void wp_resolve(const char *in, char *out, size_t n);
#endif
