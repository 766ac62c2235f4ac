/* Stand-in for Windows' printer "Microsoft Print to PDF", for Mono's printing (System.Drawing),
   which goes through CUPS: built as the libcups.so.2 that the programs load first (env.sh puts its
   folder first in their library path), it passes every call to the machine's CUPS and adds that
   printer over the cups-pdf queue PDF (setup-cups.sh). Printed to a file (PrintToFile and
   PrintFileName: Mono writes the pages there as PostScript), the file becomes a PDF under the
   asked name, made by ghostscript as cups-pdf makes its own; printed otherwise, the pages go to
   the PDF queue (~/PDF). A Windows file name is taken as the file-name layer takes it. */
#define _GNU_SOURCE
#include "../native/winpath.h"
#include <dlfcn.h>
#include <spawn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/wait.h>
#include <unistd.h>

#define EXPORT __attribute__((visibility("default")))
#define NOM "Microsoft Print to PDF"
#define FILE_PDF "PDF"

extern char **environ;
struct wp_libc wp_libc = { lstat, mkdir, opendir };

typedef struct { char *name, *value; } cups_option_t;
typedef struct { char *name, *instance; int is_default, num_options; cups_option_t *options; } cups_dest_t;

static void *cups(const char *fonction)
{
    static void *lib;
    if (!lib) lib = dlopen(LIBCUPS, RTLD_NOW | RTLD_LOCAL);
    return lib ? dlsym(lib, fonction) : NULL;
}

/* The machine's CUPS function of that name. */
#define REEL(type, var, nom, params) static type (*var) params; if (!var) var = (type (*) params)cups(nom)

/* The printer asked, the queue that prints it. */
static const char *queue(const char *nom)
{
    return nom && !strcmp(nom, NOM) ? FILE_PDF : nom;
}

/* The spool files given to Mono (cupsTempFd): a print that is not to a file. */
static char spool[4096];

EXPORT int cupsGetDests(cups_dest_t **dests)
{
    REEL(int, get, "cupsGetDests", (cups_dest_t **));
    REEL(int, add, "cupsAddDest", (const char *, const char *, int, cups_dest_t **));
    int n = get(dests);
    for (int i = 0; i < n; i++)
        if (!strcmp((*dests)[i].name, FILE_PDF) && !(*dests)[i].instance) return add(NOM, NULL, n, dests);
    return n;
}

EXPORT void cupsFreeDests(int n, cups_dest_t *dests)
{
    REEL(void, f, "cupsFreeDests", (int, cups_dest_t *));
    f(n, dests);
}

EXPORT const char *cupsGetDefault(void)
{
    REEL(const char *, f, "cupsGetDefault", (void));
    return f();
}

EXPORT int cupsTempFd(char *nom, int taille)
{
    REEL(int, f, "cupsTempFd", (char *, int));
    int fd = f(nom, taille);
    if (fd >= 0) snprintf(spool, sizeof spool, "%s", nom);
    return fd;
}

EXPORT const char *cupsGetPPD(const char *nom)
{
    REEL(const char *, f, "cupsGetPPD", (const char *));
    return f(queue(nom));
}

EXPORT void *ppdOpenFile(const char *nom)
{
    REEL(void *, f, "ppdOpenFile", (const char *));
    return f(nom);
}

EXPORT void *ppdFindOption(void *ppd, const char *option)
{
    REEL(void *, f, "ppdFindOption", (void *, const char *));
    return f(ppd, option);
}

EXPORT void ppdClose(void *ppd)
{
    REEL(void, f, "ppdClose", (void *));
    f(ppd);
}

EXPORT int cupsParseOptions(const char *arg, int n, cups_option_t **options)
{
    REEL(int, f, "cupsParseOptions", (const char *, int, cups_option_t **));
    return f(arg, n, options);
}

EXPORT void cupsFreeOptions(int n, cups_option_t *options)
{
    REEL(void, f, "cupsFreeOptions", (int, cups_option_t *));
    f(n, options);
}

/* A print to the file asked: its PostScript made into a PDF in its place. Answers the job's
   number as CUPS does (0 when it failed). */
static int en_pdf(const char *fichier)
{
    static int travaux;
    char chemin[WP_MAX], ps[WP_MAX + 4], sortie[WP_MAX + 16];
    wp_translate(fichier, chemin, sizeof chemin);
    snprintf(ps, sizeof ps, "%s.ps", chemin);
    if (rename(chemin, ps)) return 0;
    snprintf(sortie, sizeof sortie, "-sOutputFile=%s", chemin);
    char *args[] = { "gs", "-q", "-dSAFER", "-dBATCH", "-dNOPAUSE", "-sDEVICE=pdfwrite", sortie, "-f", ps, NULL };
    pid_t pid;
    int etat = -1;
    if (!posix_spawnp(&pid, "gs", NULL, NULL, args, environ)) waitpid(pid, &etat, 0);
    unlink(ps);
    return etat == 0 ? ++travaux : 0;
}

EXPORT int cupsPrintFile(const char *nom, const char *fichier, const char *titre, int n, cups_option_t *options)
{
    REEL(int, f, "cupsPrintFile", (const char *, const char *, const char *, int, cups_option_t *));
    if (nom && !strcmp(nom, NOM) && strcmp(fichier, spool)) return en_pdf(fichier);
    /* Mono's pages are already laid out in the page's orientation: CUPS, told landscape on top,
       turns them once more and cuts the pages after the first to a portrait page's width. */
    cups_option_t gardees[n > 0 ? n : 1];
    int m = 0;
    for (int i = 0; i < n; i++)
        if (strcmp(options[i].name, "landscape")) gardees[m++] = options[i];
    return f(queue(nom), fichier, titre, m, gardees);
}
