/*
 * Stand-in for the two Windows user32 functions that NortaFen's AddTopMostView calls (user32 is not
 * on this machine). Mono maps "user32.dll" to this library through NortaFen.gha.config. Windows are
 * the X11 windows of the display that DISPLAY names (libX11 is loaded at run time): the foreground
 * window is the one with the input focus, and HWND_TOPMOST asks the window manager to keep a window
 * above the others (_NET_WM_STATE_ABOVE). With no display there is no foreground window.
 */
#include <dlfcn.h>
#include <stddef.h>

typedef unsigned long XID;
typedef struct {
    int type;
    unsigned long serial;
    int send_event;
    void *display;
    XID window;
    XID message_type;
    int format;
    long l[5];
} ClientMessage;
typedef union { ClientMessage client; long pad[24]; } Event;

static void *display;
static void *(*pOpenDisplay)(const char *);
static int (*pGetInputFocus)(void *, XID *, int *);
static XID (*pInternAtom)(void *, const char *, int);
static XID (*pDefaultRootWindow)(void *);
static int (*pSendEvent)(void *, XID, int, long, Event *);
static int (*pMoveWindow)(void *, XID, int, int);
static int (*pResizeWindow)(void *, XID, unsigned, unsigned);
static int (*pFlush)(void *);

static int open_display(void)
{
    if (display)
        return 1;
    void *x11 = dlopen("libX11.so.6", RTLD_NOW);
    if (!x11)
        return 0;
    pOpenDisplay = dlsym(x11, "XOpenDisplay");
    pGetInputFocus = dlsym(x11, "XGetInputFocus");
    pInternAtom = dlsym(x11, "XInternAtom");
    pDefaultRootWindow = dlsym(x11, "XDefaultRootWindow");
    pSendEvent = dlsym(x11, "XSendEvent");
    pMoveWindow = dlsym(x11, "XMoveWindow");
    pResizeWindow = dlsym(x11, "XResizeWindow");
    pFlush = dlsym(x11, "XFlush");
    display = pOpenDisplay ? pOpenDisplay(NULL) : NULL;
    return display != NULL;
}

void *GetForegroundWindow(void)
{
    XID focus = 0;
    int revert;
    if (!open_display())
        return NULL;
    pGetInputFocus(display, &focus, &revert);
    return focus > 1 ? (void *)focus : NULL; /* None (0) and PointerRoot (1) are no window */
}

/* hWndInsertAfter: -1 HWND_TOPMOST, -2 HWND_NOTOPMOST; flags: 1 SWP_NOSIZE, 2 SWP_NOMOVE. */
int SetWindowPos(void *hWnd, int hWndInsertAfter, int x, int y, int width, int height, int flags)
{
    XID window = (XID)hWnd;
    if (!window || !open_display())
        return 0;
    if (!(flags & 2))
        pMoveWindow(display, window, x, y);
    if (!(flags & 1) && width > 0 && height > 0)
        pResizeWindow(display, window, width, height);
    if (hWndInsertAfter == -1 || hWndInsertAfter == -2)
    {
        Event e = {0};
        e.client.type = 33; /* ClientMessage */
        e.client.window = window;
        e.client.message_type = pInternAtom(display, "_NET_WM_STATE", 0);
        e.client.format = 32;
        e.client.l[0] = hWndInsertAfter == -1 ? 1 : 0; /* add / remove */
        e.client.l[1] = pInternAtom(display, "_NET_WM_STATE_ABOVE", 0);
        e.client.l[3] = 1;
        pSendEvent(display, pDefaultRootWindow(display), 0, (1L << 20) | (1L << 19), &e); /* SubstructureRedirect|Notify */
    }
    pFlush(display);
    return 1;
}
