/* Stand-in for Windows' shell32.dll: ShellExecute opens a file or a web
   address with the desktop's opener (xdg-open), prints with lp (an RTF's
   text, by unrtf; PrintTo on the printer named), starts a
   program (a .NET one under Mono); FindExecutable names that opener;
   SHGetSpecialFolderPath gives Windows' folders under drive C:. The tray
   icon (Shell_NotifyIcon) is a small X window at the top right of the
   screen: a click on it reaches the icon's window as the mouse message in X
   of a mouse move, as Windows sends WM_MOUSEMOVE callbacks. */
#include "win32.h"
#include <ctype.h>
#include <spawn.h>
#include <strings.h>
#include <sys/wait.h>
#include <unistd.h>
#include <pthread.h>
#include <X11/Xlib.h>

extern char **environ;

#define SE_ERR_FNF 2
#define SE_ERR_PNF 3
#define SE_ERR_NOASSOC 31

static int is_url(const char *s)
{
    return strstr(s, "://") || strncasecmp(s, "www.", 4) == 0 || strncasecmp(s, "mailto:", 7) == 0;
}

/* Runs argv detached (through a shell that leaves it in the background). */
static int run_detached(char *const argv[], const char *dir)
{
    char script[] = "cd \"${0:-.}\" 2>/dev/null; \"$@\" >/dev/null 2>&1 </dev/null &";
    char *args[16];
    int n = 0;
    args[n++] = "sh";
    args[n++] = "-c";
    args[n++] = script;
    args[n++] = (char *)(dir && *dir ? dir : ".");
    for (int i = 0; argv[i] && n < 15; i++) args[n++] = argv[i];
    args[n] = NULL;
    pid_t pid;
    if (posix_spawn(&pid, "/bin/sh", NULL, NULL, args, environ) != 0) return -1;
    int st;
    waitpid(pid, &st, 0);
    return 0;
}

static int on_path(const char *prog, char *out, size_t n)
{
    const char *path = getenv("PATH");
    char dirs[WP_MAX];
    snprintf(dirs, sizeof dirs, "%s", path ? path : "/usr/bin:/bin");
    for (char *d = strtok(dirs, ":"); d; d = strtok(NULL, ":")) {
        snprintf(out, n, "%s/%s", d, prog);
        if (access(out, X_OK) == 0) return 1;
    }
    return 0;
}

static int ends_with(const char *s, const char *e)
{
    size_t a = strlen(s), b = strlen(e);
    return a >= b && strcasecmp(s + a - b, e) == 0;
}

static int shell_execute(const char *op, const char *file, const char *params, const char *dir)
{
    char path[WP_MAX], wdir[WP_MAX], tool[WP_MAX];
    if (!file || !*file) return SE_ERR_FNF;
    if (dir && *dir) wp_resolve(dir, wdir, sizeof wdir); else wdir[0] = 0;
    if (is_url(file)) {
        char *argv[] = {"xdg-open", (char *)file, NULL};
        if (!on_path("xdg-open", tool, sizeof tool)) return SE_ERR_NOASSOC;
        return run_detached(argv, wdir) == 0 ? 42 : SE_ERR_NOASSOC;
    }
    /* A relative name is taken in the given folder, as Windows does. */
    if (wdir[0] && file[0] != '\\' && file[0] != '/' && !(isalpha((unsigned char)file[0]) && file[1] == ':')) {
        char joined[WP_MAX];
        snprintf(joined, sizeof joined, "%s/%s", wdir, file);
        wp_resolve(joined, path, sizeof path);
    } else wp_resolve(file, path, sizeof path);
    struct stat st;
    if (stat(path, &st) < 0) {
        if (!strchr(file, '\\') && !strchr(file, '/') && on_path(file, tool, sizeof tool)) {
            char *argv[] = {tool, (char *)(params ? params : ""), NULL};
            if (!params || !*params) argv[1] = NULL;
            return run_detached(argv, wdir) == 0 ? 42 : SE_ERR_FNF;
        }
        return errno == ENOTDIR ? SE_ERR_PNF : SE_ERR_FNF;
    }
    if (ends_with(path, ".exe") && !S_ISDIR(st.st_mode)) {
        char *argv[] = {"mono", path, (char *)(params ? params : ""), NULL};
        if (!params || !*params) argv[2] = NULL;
        return run_detached(argv, wdir) == 0 ? 42 : SE_ERR_FNF;
    }
    if (op && (strcasecmp(op, "print") == 0 || strcasecmp(op, "printto") == 0)) {
        /* lp of the machine's CUPS, not the printing stand-in's libcups that the programs' library
           path puts first; on the printer that PrintTo names (its parameters, maybe in quotes).
           An RTF's text, which unrtf writes in Latin-1 after its header, is laid out in PostScript
           by ghostscript's gslp (CUPS's own text filter leaves no readable text in a PDF). */
        char printer[WP_MAX] = "", *argv[] = {"sh", "-c", "unset LD_LIBRARY_PATH; case $1 in *.[rR][tT][fF]) unrtf --text \"$1\" | "
            "sed '1,/^-----------------$/d' | gs -q -dNOSAFER -dBATCH -dNOPAUSE -sstdout=%stderr -sDEVICE=ps2write -sOutputFile=- "
            "-- gslp.ps -B %stdin | lp ${2:+-d \"$2\"} ;; *) lp ${2:+-d \"$2\"} \"$1\" ;; esac", "lp", path, printer, NULL};
        if (strcasecmp(op, "printto") == 0 && params && !sscanf(params, " \"%[^\"]", printer)) sscanf(params, "%s", printer);
        return run_detached(argv, wdir) == 0 ? 42 : SE_ERR_NOASSOC;
    }
    if (!on_path("xdg-open", tool, sizeof tool)) return SE_ERR_NOASSOC;
    char *argv[] = {"xdg-open", path, NULL};
    return run_detached(argv, wdir) == 0 ? 42 : SE_ERR_NOASSOC;
}

EXPORT int ShellExecuteA(int hwnd, const char *op, const char *file, const char *params, const char *dir, int show)
{
    (void)hwnd; (void)show;
    int r = shell_execute(op, file, params, dir);
    vb_keep(op); vb_keep(file); vb_keep(params); vb_keep(dir);
    errno = r > 32 ? 0 : r;
    return r;
}
EXPORT int ShellExecute(int hwnd, const char *op, const char *file, const char *params, const char *dir, int show)
{
    return ShellExecuteA(hwnd, op, file, params, dir, show);
}

/* The program that opens the file: the desktop's opener. */
EXPORT int FindExecutableA(const char *file, const char *dir, char *result)
{
    char path[WP_MAX], tool[WP_MAX];
    int r;
    if (dir && *dir && file && !strchr(file, '\\') && !strchr(file, '/')) {
        char joined[WP_MAX];
        snprintf(joined, sizeof joined, "%s\\%s", dir, file);
        wp_resolve(joined, path, sizeof path);
    } else wp_resolve(file ? file : "", path, sizeof path);
    if (!file || access(path, F_OK) != 0) r = SE_ERR_FNF;
    else if (!on_path("xdg-open", tool, sizeof tool)) r = SE_ERR_NOASSOC;
    else {
        if (result) { strcpy(result, tool); vb_clean_after(result, strlen(tool), strlen(tool) + 1); }
        r = 42;
    }
    if (r <= 32 && result) result[0] = 0;
    vb_keep(file); vb_keep(dir);
    return r;
}
EXPORT int FindExecutable(const char *file, const char *dir, char *result) { return FindExecutableA(file, dir, result); }

/* CSIDL folders as on Windows, under drive C:. */
EXPORT int SHGetSpecialFolderPathA(int hwnd, char *path, int csidl, int create)
{
    (void)hwnd;
    const char *user = getenv("USER");
    char home[256], p[WP_MAX];
    snprintf(home, sizeof home, "C:\\Users\\%s", user && *user ? user : "user");
    const char *start = "AppData\\Roaming\\Microsoft\\Windows\\Start Menu";
    switch (csidl & 0xFF) {
    case 0x00: case 0x10: snprintf(p, sizeof p, "%s\\Desktop", home); break;
    case 0x02: snprintf(p, sizeof p, "%s\\%s\\Programs", home, start); break;
    case 0x05: snprintf(p, sizeof p, "%s\\Documents", home); break;
    case 0x07: snprintf(p, sizeof p, "%s\\%s\\Programs\\Startup", home, start); break;
    case 0x0B: snprintf(p, sizeof p, "%s\\%s", home, start); break;
    case 0x19: snprintf(p, sizeof p, "C:\\Users\\Public\\Desktop"); break;
    case 0x1A: snprintf(p, sizeof p, "%s\\AppData\\Roaming", home); break;
    case 0x1C: snprintf(p, sizeof p, "%s\\AppData\\Local", home); break;
    case 0x23: snprintf(p, sizeof p, "C:\\ProgramData"); break;
    case 0x24: snprintf(p, sizeof p, "%s", windows_dir()); break;
    case 0x25: snprintf(p, sizeof p, "%s\\System32", windows_dir()); break;
    case 0x26: snprintf(p, sizeof p, "C:\\Program Files"); break;
    case 0x2A: snprintf(p, sizeof p, "C:\\Program Files (x86)"); break;
    case 0x2E: snprintf(p, sizeof p, "C:\\Users\\Public\\Documents"); break;
    default: if (path) path[0] = 0; return 0;
    }
    char lin[WP_MAX];
    wp_resolve(p, lin, sizeof lin);
    struct stat st;
    if (stat(lin, &st) < 0) {
        if (!create) { if (path) path[0] = 0; return 0; }
        wp_make_parents(lin);
        mkdir(lin, 0777);
    }
    if (path) { strcpy(path, p); vb_clean_after(path, strlen(p), WP_MAX > 260 ? 260 : WP_MAX); }
    return 1;
}
EXPORT int SHGetSpecialFolderPath(int hwnd, char *path, int csidl, int create) { return SHGetSpecialFolderPathA(hwnd, path, csidl, create); }

struct notifyicondata { int cbSize, hWnd, uId, uFlags, uCallbackMessage, hIcon; char szTip[64]; };

static volatile int tray_on;
static pthread_t tray_thread;
static struct notifyicondata tray_nid;

static void *tray_loop(void *arg)
{
    (void)arg;
    Display *d = XOpenDisplay(NULL);
    if (!d) return NULL;
    int scr = DefaultScreen(d);
    XSetWindowAttributes a = {0};
    a.override_redirect = True;
    a.background_pixel = 0x2060c0;
    a.event_mask = ButtonPressMask | ButtonReleaseMask | ExposureMask;
    Window w = XCreateWindow(d, RootWindow(d, scr), DisplayWidth(d, scr) - 28, 2, 24, 24, 1, CopyFromParent, InputOutput,
                             CopyFromParent, CWOverrideRedirect | CWBackPixel | CWEventMask, &a);
    XStoreName(d, w, tray_nid.szTip);
    XMapRaised(d, w);
    XFlush(d);
    while (tray_on) {
        while (tray_on && XPending(d)) {
            XEvent e;
            XNextEvent(d, &e);
            if (e.type != ButtonPress && e.type != ButtonRelease) continue;
            int right = e.xbutton.button == Button3;
            XEvent m = {0};
            m.xmotion.type = MotionNotify;
            m.xmotion.display = d;
            m.xmotion.window = (Window)(unsigned)tray_nid.hWnd;
            m.xmotion.root = RootWindow(d, scr);
            m.xmotion.x = e.type == ButtonPress ? (right ? 0x204 : 0x201) : (right ? 0x205 : 0x202);
            m.xmotion.same_screen = True;
            XSendEvent(d, m.xmotion.window, False, PointerMotionMask, &m);
            XFlush(d);
        }
        usleep(20000);
    }
    XDestroyWindow(d, w);
    XCloseDisplay(d);
    return NULL;
}

EXPORT int Shell_NotifyIconA(int msg, void *data)
{
    if (!data || !getenv("DISPLAY")) return 1;
    if (msg == 0 && !tray_on) {
        memcpy(&tray_nid, data, sizeof tray_nid);
        tray_nid.szTip[63] = 0;
        tray_on = 1;
        if (pthread_create(&tray_thread, NULL, tray_loop, NULL) != 0) tray_on = 0;
    } else if (msg == 2 && tray_on) {
        tray_on = 0;
        pthread_join(tray_thread, NULL);
    }
    return 1;
}
EXPORT int Shell_NotifyIcon(int msg, void *data) { return Shell_NotifyIconA(msg, data); }
