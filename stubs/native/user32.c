/* Stand-in for Windows' user32.dll: the window functions the code calls,
   on the X server's windows (winx11.h); messages other than WM_CLOSE have
   no receiver here and answer 0. */
#include "win32.h"
#include <strings.h>
#include <dlfcn.h>
#include "winx11.h"

#define WM_CLOSE 0x10

static int match(Window w, const char *cls, const char *title)
{
    char b[1024];
    if (cls && *cls && (x_class(w, b, sizeof b), strcasecmp(b, cls) != 0)) return 0;
    if (title && (x_caption(w, b, sizeof b), strcmp(b, title) != 0)) return 0;
    return 1;
}

/* The next window after "after" among the top-level ones (parent 0) or a window's children. */
static intptr_t find(intptr_t parent, intptr_t after, const char *cls, const char *title)
{
    Display *d = x_dpy();
    unsigned long n = 0;
    Window *w = NULL;
    intptr_t found = 0;
    if (!d) return 0;
    if (!parent) w = x_toplevels(&n);
    else {
        Window root, par, *kids = NULL;
        unsigned int k = 0;
        if (XQueryTree(d, (Window)parent, &root, &par, &kids, &k) && kids) {
            w = malloc(k * sizeof(Window));
            memcpy(w, kids, k * sizeof(Window));
            n = k;
            XFree(kids);
        }
    }
    unsigned long i = 0;
    if (after) {
        while (i < n && w[i] != (Window)after) i++;
        i++;
    }
    for (; i < n; i++)
        if (match(w[i], cls, title)) { found = (intptr_t)w[i]; break; }
    free(w);
    return found;
}

EXPORT int FindWindowA(const char *cls, const char *title)
{
    int r = (int)find(0, 0, cls, title);
    vb_keep(cls); vb_keep(title);
    return r;
}
EXPORT int FindWindow(const char *cls, const char *title) { return FindWindowA(cls, title); }

EXPORT intptr_t FindWindowExA(intptr_t parent, intptr_t after, const char *cls, const char *title) { return find(parent, after, cls, title); }
EXPORT intptr_t FindWindowEx(intptr_t parent, intptr_t after, const char *cls, const char *title) { return find(parent, after, cls, title); }

EXPORT int GetClassNameA(intptr_t w, char *buf, int n) { return x_dpy() && buf ? x_class((Window)w, buf, n) : 0; }
EXPORT int GetClassName(intptr_t w, char *buf, int n) { return GetClassNameA(w, buf, n); }
EXPORT int GetWindowTextA(intptr_t w, char *buf, int n) { return x_dpy() && buf ? x_caption((Window)w, buf, n) : 0; }
EXPORT int GetWindowText(intptr_t w, char *buf, int n) { return GetWindowTextA(w, buf, n); }
EXPORT intptr_t GetParent(intptr_t w) { return x_dpy() ? (intptr_t)x_owner((Window)w) : 0; }

/* SW_HIDE hides, SW_MINIMIZE/SHOWMINIMIZED/SHOWMINNOACTIVE iconify, the rest show; was it visible. */
EXPORT int ShowWindow(int w, int cmd)
{
    Display *d = x_dpy();
    XWindowAttributes a;
    if (!d || !w || !XGetWindowAttributes(d, (Window)(unsigned)w, &a)) return 0;
    int was = a.map_state == IsViewable;
    if (cmd == 0) XUnmapWindow(d, (Window)(unsigned)w);
    else if (cmd == 2 || cmd == 6 || cmd == 7) XIconifyWindow(d, (Window)(unsigned)w, DefaultScreen(d));
    else XMapRaised(d, (Window)(unsigned)w);
    XFlush(d);
    return was;
}

/* WM_CLOSE asks the window to close as its close box does. */
EXPORT intptr_t SendMessageA(intptr_t w, int msg, intptr_t wp, intptr_t lp)
{
    (void)wp; (void)lp;
    Display *d = x_dpy();
    if (msg != WM_CLOSE || !d || !w) return 0;
    XEvent e = {0};
    e.xclient.type = ClientMessage;
    e.xclient.window = (Window)w;
    e.xclient.message_type = XInternAtom(d, "WM_PROTOCOLS", False);
    e.xclient.format = 32;
    e.xclient.data.l[0] = (long)XInternAtom(d, "WM_DELETE_WINDOW", False);
    e.xclient.data.l[1] = CurrentTime;
    XSendEvent(d, (Window)w, False, NoEventMask, &e);
    XFlush(d);
    return 0;
}
EXPORT intptr_t SendMessage(intptr_t w, int msg, intptr_t wp, intptr_t lp) { return SendMessageA(w, msg, wp, lp); }

#define SWP_NOSIZE 1
#define SWP_NOMOVE 2
#define SWP_SHOWWINDOW 0x40
#define SWP_HIDEWINDOW 0x80

/* Mono's toolkit paints only the windows it has shown itself: the Visible of the toolkit's
   control that owns the window (Control.FromHandle), through Mono's embedding API; 0 when the
   caller is no Mono program or the window no control of it. */
static int toolkit_visible(intptr_t w, int visible)
{
    void *(*image)(const char *) = dlsym(RTLD_DEFAULT, "mono_image_loaded");
    void *(*klass)(void *, const char *, const char *) = dlsym(RTLD_DEFAULT, "mono_class_from_name");
    void *(*method)(void *, const char *, int) = dlsym(RTLD_DEFAULT, "mono_class_get_method_from_name");
    void *(*invoke)(void *, void *, void **, void **) = dlsym(RTLD_DEFAULT, "mono_runtime_invoke");
    void *img = image && klass && method && invoke ? image("System.Windows.Forms") : NULL;
    void *c = img ? klass(img, "System.Windows.Forms", "Control") : NULL;
    void *from = c ? method(c, "FromHandle", 1) : NULL, *set = c ? method(c, "set_Visible", 1) : NULL;
    void *exc = NULL, *arg[1] = {&w};
    void *control = from && set ? invoke(from, NULL, arg, &exc) : NULL;
    if (!control || exc) return 0;
    int32_t v = visible != 0;
    arg[0] = &v;
    invoke(set, control, arg, &exc);
    return !exc;
}

/* Moves and sizes the window; HWND_TOPMOST (-1) / HWND_NOTOPMOST (-2) set "above others";
   SWP_SHOWWINDOW / SWP_HIDEWINDOW show or hide it (ShowWindow where the toolkit does not). */
EXPORT int SetWindowPos(intptr_t w, intptr_t after, int x, int y, int cx, int cy, int flags)
{
    Display *d = x_dpy();
    if (!d || !w) return 0;
    if (!(flags & SWP_NOMOVE) && !(flags & SWP_NOSIZE) && cx > 0 && cy > 0) XMoveResizeWindow(d, (Window)w, x, y, (unsigned)cx, (unsigned)cy);
    else if (!(flags & SWP_NOMOVE)) XMoveWindow(d, (Window)w, x, y);
    else if (!(flags & SWP_NOSIZE) && cx > 0 && cy > 0) XResizeWindow(d, (Window)w, (unsigned)cx, (unsigned)cy);
    if (after == -1 || after == -2) {
        XEvent e = {0};
        e.xclient.type = ClientMessage;
        e.xclient.window = (Window)w;
        e.xclient.message_type = XInternAtom(d, "_NET_WM_STATE", False);
        e.xclient.format = 32;
        e.xclient.data.l[0] = after == -1 ? 1 : 0;
        e.xclient.data.l[1] = (long)XInternAtom(d, "_NET_WM_STATE_ABOVE", False);
        XSendEvent(d, DefaultRootWindow(d), False, SubstructureRedirectMask | SubstructureNotifyMask, &e);
    }
    XFlush(d);
    if ((flags & (SWP_SHOWWINDOW | SWP_HIDEWINDOW)) && !toolkit_visible(w, flags & SWP_SHOWWINDOW))
        ShowWindow((int)w, flags & SWP_SHOWWINDOW ? 5 : 0);
    return 1;
}

/* The caret lives in the toolkit, not here: top-left. */
EXPORT int GetCaretPos(int *pt)
{
    if (pt) pt[0] = pt[1] = 0;
    return 1;
}

/* Synthesised key strokes go to the focused window of a Windows desktop; none is sent here. */
EXPORT void keybd_event(unsigned char vk, unsigned char scan, unsigned flags, uintptr_t extra)
{
    (void)vk; (void)scan; (void)flags; (void)extra;
}
