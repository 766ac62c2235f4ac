/* Stand-in for FISIpad (fisipad.exe), the SESAM-Vitale engine's editor, in which 021 opens a care
   sheet's fee receipt (gmanuelle.vb: fisipad.exe beside the programs, else C:\Transcam\fisipad.exe);
   start.sh puts it beside 001's programs. It shows the file's text in a plain window, an RTF's
   through unrtf, records the file in fisipad.txt at the drive root ($WIN_DRIVE_ROOT), and ends on a
   click in the window, a key or its closing.
   021 waits until no window's title holds the file's name as it gave it, but first looks for it
   1010 DoEvents after the start: the window, titled by that name, is made before anything else.
   Mono splits the command line as a shell does, so the backslashes of an unquoted Windows path
   are lost ("/x/c/teltarex\recu.rtf" arrives as "/x/c/teltarexrecu.rtf"): the file is found
   again from its root, name after name, whatever their case, and its name rebuilt with them. */
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <ctype.h>
#include <dirent.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>
#include <time.h>

#define N 4096
static char f[N], w[N], text[1 << 16];

static int fichier(const char *p) { struct stat s; return stat(p, &s) == 0 && S_ISREG(s.st_mode); }

/* The file (f) and its name as 021 gave it (w), from the command line. */
static void retrouver(int argc, char **argv)
{
    for (int i = 1; i < argc; i++) snprintf(w + strlen(w), N - strlen(w), "%s%s", i > 1 ? " " : "", argv[i]);
    char a[N], d[N];
    snprintf(a, N, "%s", w);
    for (char *c = a; *c; c++) if (*c == '\\') *c = '/';
    if (isalpha((unsigned char)a[0]) && a[1] == ':') snprintf(f, N, "%s/%c%s", getenv("WIN_DRIVE_ROOT"), tolower(a[0]), a + 2);
    else snprintf(f, N, "%s", a);
    char *r = strchr(f, '/');
    if (fichier(f) || !r) return;
    snprintf(d, (size_t)(r - f) + 2, "%s", f);
    snprintf(w, N, "%s", d);
    for (r++; *r;) {
        char s[256] = "";
        DIR *dir = opendir(d);
        for (struct dirent *e; dir && (e = readdir(dir));) {
            size_t n = strlen(e->d_name);
            if (strcmp(e->d_name, ".") && strcmp(e->d_name, "..") && n > strlen(s) && !strncasecmp(r, e->d_name, n)) strcpy(s, e->d_name);
        }
        if (dir) closedir(dir);
        if (!*s) break;
        strcat(strcat(d, s), "/");
        r += strlen(s);
        strcat(w, s);
        if (*r) strcat(w, *r == '/' ? "/" : "\\");
        if (*r == '/') r++;
    }
    if (!*r) { d[strlen(d) - 1] = 0; strcpy(f, d); }
}

/* The text's lines: their widest (quoi 0), their height (1), or drawn (2). */
static int lignes(Display *dpy, Window win, GC gc, XFontStruct *font, int quoi)
{
    int h = font->ascent + font->descent, y = 0, larg = 200;
    for (char *c = text; *c; y += h) {
        char *e = strchr(c, '\n');
        int k = e ? (int)(e - c) : (int)strlen(c), x = XTextWidth(font, c, k);
        if (x > larg) larg = x;
        if (quoi == 2) XDrawString(dpy, win, gc, 10, 10 + font->ascent + y, c, k);
        c += k + (e != NULL);
    }
    return quoi ? y : larg;
}

int main(int argc, char **argv)
{
    Display *dpy = XOpenDisplay(NULL);
    if (!dpy) return 1;
    retrouver(argc, argv);
    char titre[N + 16];
    snprintf(titre, sizeof titre, "%s - FISIpad", w);
    int ecran = DefaultScreen(dpy);
    Window win = XCreateSimpleWindow(dpy, RootWindow(dpy, ecran), 0, 0, 600, 400, 1, BlackPixel(dpy, ecran), WhitePixel(dpy, ecran));
    XStoreName(dpy, win, titre);
    Atom fermer = XInternAtom(dpy, "WM_DELETE_WINDOW", False);
    XSetWMProtocols(dpy, win, &fermer, 1);
    XSelectInput(dpy, win, ExposureMask | ButtonPressMask | KeyPressMask | StructureNotifyMask);
    XMapWindow(dpy, win);
    XSync(dpy, False);

    char date[32];
    time_t t = time(NULL);
    strftime(date, sizeof date, "%d/%m/%Y %H:%M:%S", localtime(&t));
    char ligne[N];
    snprintf(ligne, N, "%s/fisipad.txt", getenv("WIN_DRIVE_ROOT"));
    FILE *j = fopen(ligne, "a");
    if (j) { fprintf(j, "%s %s\n", date, f); fclose(j); }
    /* The text in Latin-1, the X font's: unrtf writes an RTF's text so, after its own header. */
    size_t l = strlen(f), n = 0;
    int rtf = l > 4 && !strcasecmp(f + l - 4, ".rtf");
    setenv("FISIPAD_F", f, 1);
    FILE *in = rtf ? popen("unrtf --text \"$FISIPAD_F\" 2>/dev/null", "r") : fopen(f, "r");
    int entete = rtf;
    while (in && fgets(ligne, N, in)) {
        if (entete) { entete = strcmp(ligne, "-----------------\n") != 0; continue; }
        for (char *c = ligne; *c && n < sizeof text - 1; c++) if (*c != '\r') text[n++] = *c;
    }
    text[n] = 0;
    if (in && rtf) pclose(in);
    else if (in) fclose(in);

    /* The window fitted to the text, until a click, a key or its closing. */
    XFontStruct *font = XLoadQueryFont(dpy, "fixed");
    GC gc = XCreateGC(dpy, win, 0, NULL);
    XSetFont(dpy, gc, font->fid);
    int larg = lignes(dpy, win, gc, font, 0);
    XResizeWindow(dpy, win, (unsigned)larg + 20, (unsigned)lignes(dpy, win, gc, font, 1) + 20);
    for (XEvent e;;) {
        XNextEvent(dpy, &e);
        if (e.type == ButtonPress || e.type == KeyPress || e.type == DestroyNotify) break;
        if (e.type == ClientMessage && (Atom)e.xclient.data.l[0] == fermer) break;
        if (e.type == Expose && !e.xexpose.count) lignes(dpy, win, gc, font, 2);
    }
    XCloseDisplay(dpy);
    return 0;
}
