/* Windows' windows as the X server's: a window handle is the X window id,
   the top-level windows are those the window manager lists (or the root's
   children), the caption is the window name and the class WM_CLASS. Used by
   the user32 and fisuti32 stand-ins. No display: no window. */
#ifndef WINX11_H
#define WINX11_H
#include <X11/Xlib.h>
#include <X11/Xatom.h>
#include <X11/Xutil.h>

static Display *x_dpy(void)
{
    static Display *d;
    static int tried;
    if (!tried) {
        tried = 1;
        if (getenv("DISPLAY")) d = XOpenDisplay(NULL);
    }
    return d;
}

/* Top-level windows, in stacking order; *n of them (free with XFree). */
static Window *x_toplevels(unsigned long *n)
{
    Display *d = x_dpy();
    *n = 0;
    if (!d) return NULL;
    Atom list = XInternAtom(d, "_NET_CLIENT_LIST_STACKING", True), type;
    int fmt;
    unsigned long after;
    unsigned char *data = NULL;
    if (list != None && XGetWindowProperty(d, DefaultRootWindow(d), list, 0, 65536, False, XA_WINDOW, &type, &fmt, n, &after, &data) == Success && data && *n) {
        Window *w = malloc(*n * sizeof(Window));
        for (unsigned long i = 0; i < *n; i++) w[i] = ((unsigned long *)data)[i];
        XFree(data);
        return w;
    }
    if (data) XFree(data);
    Window root, parent, *kids = NULL;
    unsigned int k = 0;
    if (!XQueryTree(d, DefaultRootWindow(d), &root, &parent, &kids, &k)) return NULL;
    Window *w = malloc((k + 1) * sizeof(Window));
    unsigned long m = 0;
    for (unsigned int i = 0; i < k; i++) {
        XWindowAttributes a;
        if (XGetWindowAttributes(d, kids[i], &a) && !a.override_redirect && a.class == InputOutput) w[m++] = kids[i];
    }
    if (kids) XFree(kids);
    *n = m;
    return w;
}

/* Caption (UTF-8) of a window into buf; its length. */
static int x_caption(Window w, char *buf, int size)
{
    Display *d = x_dpy();
    if (!d || size <= 0) return 0;
    buf[0] = 0;
    Atom net = XInternAtom(d, "_NET_WM_NAME", False), utf8 = XInternAtom(d, "UTF8_STRING", False), type;
    int fmt;
    unsigned long n, after;
    unsigned char *data = NULL;
    if (XGetWindowProperty(d, w, net, 0, 4096, False, utf8, &type, &fmt, &n, &after, &data) == Success && data && n) {
        snprintf(buf, (size_t)size, "%s", (char *)data);
    } else {
        char *name = NULL;
        if (XFetchName(d, w, &name) && name) {
            snprintf(buf, (size_t)size, "%s", name);
            XFree(name);
        }
    }
    if (data) XFree(data);
    return (int)strlen(buf);
}

static int x_class(Window w, char *buf, int size)
{
    Display *d = x_dpy();
    XClassHint h = {0};
    if (!d || size <= 0) return 0;
    buf[0] = 0;
    if (XGetClassHint(d, w, &h)) {
        snprintf(buf, (size_t)size, "%s", h.res_class ? h.res_class : h.res_name ? h.res_name : "");
        if (h.res_name) XFree(h.res_name);
        if (h.res_class) XFree(h.res_class);
    }
    return (int)strlen(buf);
}

/* The owner of a top-level window (WM_TRANSIENT_FOR), else 0. */
static Window x_owner(Window w)
{
    Display *d = x_dpy();
    Window o = 0;
    if (d && XGetTransientForHint(d, w, &o)) return o;
    return 0;
}
#endif
