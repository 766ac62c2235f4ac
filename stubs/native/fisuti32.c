/* Stand-in for fisuti32.dll, a vendor's tools library: the two functions
   the code calls. fisuti32_ListeFenetres lists the top-level windows of the
   display as "<#F>class<#F>caption" pairs ended by "<#F>" (the layout the
   callers split, and 022's mOutils.fisuti32_ListeFenetres builds), keeping
   only captioned ones and only unowned ones when asked; -1 when the buffer
   is too small. */
#include "win32.h"
#include "winx11.h"

#define SEPAR "<#F>"

/* Version 3.12 in the callers' reading (first digit, last two). */
EXPORT int fisuti32_VersionNumber(void) { return 312; }

EXPORT int fisuti32_ListeFenetres(char *buf, int size, int with_caption_only, int app_only)
{
    unsigned long n = 0;
    Window *w = x_toplevels(&n);
    size_t cap = 1024, len = 0;
    char *list = malloc(cap);
    list[0] = 0;
    for (unsigned long i = 0; i < n; i++) {
        char cls[512], title[1024];
        x_class(w[i], cls, sizeof cls);
        x_caption(w[i], title, sizeof title);
        if (with_caption_only && !*title) continue;
        if (app_only && x_owner(w[i])) continue;
        size_t need = len + strlen(cls) + strlen(title) + 2 * strlen(SEPAR) + 1;
        if (need + 8 > cap) { cap = need * 2 + 8; list = realloc(list, cap); }
        len += (size_t)sprintf(list + len, SEPAR "%s" SEPAR "%s", cls, title);
    }
    free(w);
    if (len) { strcpy(list + len, SEPAR); len += strlen(SEPAR); }
    int chars = u16len(list, len);
    int r = -1;
    if (buf && chars <= size && (int)len < size) {
        memcpy(buf, list, len + 1);
        vb_clean_after(buf, len, (size_t)size);
        r = chars;
    }
    free(list);
    return r;
}
