/* Stand-in for the VB setup toolkit's vb6stkit.dll / VB5STKIT.DLL: a
   shortcut of the Start menu becomes a desktop launcher (name.desktop) in
   that menu's folder under drive C: (the user's, or all users' when
   fPrivate is 0); GetWinPlatform is the platform of GetVersionEx (NT). */
#include "win32.h"
#include <strings.h>

EXPORT int GetWinPlatform(void) { return 2; }

/* The folder of a shortcut: "$(Programs)" is the Start menu's programs folder. */
static void link_folder(const char *folder, int private_, const char *parent, char *out, size_t n)
{
    const char *user = getenv("USER");
    char programs[WP_MAX];
    if (private_)
        snprintf(programs, sizeof programs, "C:\\Users\\%s\\AppData\\Roaming\\Microsoft\\Windows\\Start Menu\\Programs", user && *user ? user : "user");
    else
        snprintf(programs, sizeof programs, "C:\\ProgramData\\Microsoft\\Windows\\Start Menu\\Programs");
    if (folder && (folder[0] == '\\' || (folder[0] && folder[1] == ':')))
        snprintf(out, n, "%s", folder);
    else if (parent && strcasecmp(parent, "$(Programs)") == 0)
        snprintf(out, n, "%s\\%s", programs, folder ? folder : "");
    else
        snprintf(out, n, "%s\\%s", parent && *parent ? parent : programs, folder ? folder : "");
}

static void link_file(const char *folder, const char *name, int private_, const char *parent, char *out)
{
    char dir[WP_MAX], win[WP_MAX];
    link_folder(folder, private_, parent, dir, sizeof dir);
    snprintf(win, sizeof win, "%s\\%s.desktop", dir, name);
    wp_resolve(win, out, WP_MAX);
}

EXPORT int fCreateShellLink(const char *folder, const char *name, const char *path, const char *args, int private_, const char *parent)
{
    char file[WP_MAX], target[WP_MAX];
    int ok = 0;
    if (name && *name && path && *path) {
        link_file(folder, name, private_, parent, file);
        wp_resolve(path, target, sizeof target);
        wp_make_parents(file);
        FILE *f = fopen(file, "w");
        if (f) {
            size_t l = strlen(target);
            int exe = l > 4 && strcasecmp(target + l - 4, ".exe") == 0;
            fprintf(f, "[Desktop Entry]\nType=Application\nName=%s\nExec=%s\"%s\"%s%s\n", name, exe ? "mono " : "", target,
                    args && *args ? " " : "", args ? args : "");
            ok = fclose(f) == 0;
        }
    }
    vb_keep(folder); vb_keep(name); vb_keep(path); vb_keep(args); vb_keep(parent);
    return ok;
}

EXPORT int fRemoveShellLink(const char *folder, const char *name, int private_, const char *parent)
{
    char file[WP_MAX];
    int ok = 0;
    if (name && *name) {
        link_file(folder, name, private_, parent, file);
        ok = unlink(file) == 0;
    }
    vb_keep(folder); vb_keep(name); vb_keep(parent);
    return ok;
}
