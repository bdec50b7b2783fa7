/* Stand-in for Windows' user32.dll, used because user32 does not exist under Mono on Linux.
 * Only what the project calls: RegisterWindowMessageA, FindWindowA, PostMessageA.
 * Window messages go through the X server on $DISPLAY: PostMessageA sends a ClientMessage of type
 * _SWF_PostMessageAtom carrying hwnd, msg, wParam and lParam, which Mono's X11 driver dispatches to the
 * WndProc of the NativeWindow whose Handle is that window (the first child of the titled window). */
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <stdint.h>
#include <stdio.h>
#include <string.h>

#define API __attribute__((visibility("default")))

static int xerr;
static int trap(Display *d, XErrorEvent *e) { (void)d; xerr = e->error_code; return 0; }

/* Same id for the same name (case-insensitive) in every process: FNV-1a folded into 0xC000-0xFFFF. */
API intptr_t RegisterWindowMessageA(const char *name)
{
    uint32_t h = 2166136261u;
    if (!name || !*name) return 0;
    for (; *name; name++) h = (h ^ (unsigned char)(*name >= 'a' && *name <= 'z' ? *name - 32 : *name)) * 16777619u;
    return 0xC000 + h % 0x4000;
}

static int titled(Display *d, Window w, const char *title)
{
    char *name = NULL;
    unsigned char *p = NULL;
    Atom utf8 = XInternAtom(d, "UTF8_STRING", False), type;
    int hit = XFetchName(d, w, &name) && name && !strcmp(name, title), fmt;
    unsigned long n, left;
    if (name) XFree(name);
    if (!hit && XGetWindowProperty(d, w, XInternAtom(d, "_NET_WM_NAME", False), 0, 1024, False, utf8,
                                   &type, &fmt, &n, &left, &p) == Success && p)
        hit = type == utf8 && n == strlen(title) && !memcmp(p, title, n);
    if (p) XFree(p);
    return hit;
}

/* Topmost first; a titled window gives its first child, which is Mono's NativeWindow.Handle. */
static Window search(Display *d, Window w, const char *title, int depth)
{
    Window root, parent, *kids = NULL, *sub = NULL, found = 0;
    unsigned int n = 0, m = 0, i;
    if (!XQueryTree(d, w, &root, &parent, &kids, &n)) return 0;
    for (i = n; i-- && !found;)
        if (titled(d, kids[i], title)) {
            found = kids[i];
            if (XQueryTree(d, found, &root, &parent, &sub, &m) && m) found = sub[0];
            if (sub) XFree(sub);
        } else if (depth > 0)
            found = search(d, kids[i], title, depth - 1);
    if (kids) XFree(kids);
    return found;
}

API intptr_t FindWindowA(const char *lpClassName, const char *lpWindowName)
{
    Display *d;
    int (*old)(Display *, XErrorEvent *);
    Window found;
    (void)lpClassName;
    if (!lpWindowName || !(d = XOpenDisplay(NULL))) return 0;
    old = XSetErrorHandler(trap);
    found = search(d, DefaultRootWindow(d), lpWindowName, 4);
    XSync(d, False);
    XSetErrorHandler(old);
    XCloseDisplay(d);
    return found;
}

/* Posted to the window's own client (NoEventMask); an X error (window gone) gives 0, not an exit. */
API intptr_t PostMessageA(intptr_t hwnd, uint32_t msg, int32_t wParam, int32_t lParam)
{
    Display *d;
    XEvent ev;
    Status ok;
    int (*old)(Display *, XErrorEvent *);
    if (!hwnd || !(d = XOpenDisplay(NULL))) return 0;
    old = XSetErrorHandler(trap);
    xerr = 0;
    memset(&ev, 0, sizeof ev);
    ev.xclient.type = ClientMessage;
    ev.xclient.window = hwnd;
    ev.xclient.message_type = XInternAtom(d, "_SWF_PostMessageAtom", False);
    ev.xclient.format = 32;
    ev.xclient.data.l[0] = hwnd;
    ev.xclient.data.l[1] = msg;
    ev.xclient.data.l[2] = wParam;
    ev.xclient.data.l[3] = lParam;
    ok = XSendEvent(d, hwnd, False, NoEventMask, &ev);
    XSync(d, False);
    XSetErrorHandler(old);
    XCloseDisplay(d);
    return ok && !xerr;
}
