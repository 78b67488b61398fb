/* Stands in for the Windows user32.dll functions that the programs declare and call
 * (Lib "user32" / "user32.dll"); a plain stand-in, there are no Windows windows here:
 * GetDesktopWindow gives the desktop's handle and GetWindowRect its real size (the X display's,
 * read through libX11 when there is a display); RegisterWindowMessageA one id (0xC000-0xFFFF) per
 * message name, the same in every program; SystemParametersInfoA keeps the screen saver's
 * on/off flag; PostMessageA to HWND_BROADCAST reaches every program's forms (an X11 ClientMessage
 * "_SWF_PostMessageAtom" to each form's client window, which Mono's WinForms hands to its WndProc); other
 * PostMessageA, SetWindowPos and SendMessageA go through without effect.
 * Built by build.sh (linked with libX11) to build/native/libuser32.so. */
#include <ctype.h>
#include <dlfcn.h>
#include <stdint.h>
#include <stddef.h>
#include <string.h>
#include <X11/Xlib.h>

#define DESKTOP 0x10010
#define HWND_BROADCAST 0xFFFF
#define SPI_GETSCREENSAVEACTIVE 16
#define SPI_SETSCREENSAVEACTIVE 17

typedef struct { int32_t left, top, right, bottom; } RECT;

static int32_t screensaver_active = 1;

int32_t GetDesktopWindow(void)
{
    return DESKTOP;
}

/* The X display's size; 0 when there is none. */
static int screen_size(int *width, int *height)
{
    void *x = dlopen("libX11.so.6", RTLD_LAZY | RTLD_LOCAL);
    void *(*open)(const char *);
    int (*screen)(void *), (*w)(void *, int), (*h)(void *, int), (*close)(void *);
    void *d;
    if (!x) return 0;
    open = (void *(*)(const char *))dlsym(x, "XOpenDisplay");
    screen = (int (*)(void *))dlsym(x, "XDefaultScreen");
    w = (int (*)(void *, int))dlsym(x, "XDisplayWidth");
    h = (int (*)(void *, int))dlsym(x, "XDisplayHeight");
    close = (int (*)(void *))dlsym(x, "XCloseDisplay");
    if (!open || !screen || !w || !h || !close || !(d = open(NULL))) { dlclose(x); return 0; }
    *width = w(d, screen(d));
    *height = h(d, screen(d));
    close(d);
    dlclose(x);
    return 1;
}

int32_t GetWindowRect(int32_t hWnd, RECT *lpRect)
{
    int width, height;
    if (hWnd != DESKTOP || !lpRect || !screen_size(&width, &height)) return 0;
    lpRect->left = 0;
    lpRect->top = 0;
    lpRect->right = width;
    lpRect->bottom = height;
    return 1;
}

int32_t SetWindowPos(int32_t hWnd, int32_t hWndInsertAfter, int32_t x, int32_t y, int32_t cx, int32_t cy,
                     int32_t uFlags)
{
    return 1;
}

int32_t SystemParametersInfoA(int32_t uiAction, int32_t uiParam, int32_t *pvParam, int32_t fWinIni)
{
    if (uiAction == SPI_GETSCREENSAVEACTIVE && pvParam) { *pvParam = screensaver_active; return 1; }
    if (uiAction == SPI_SETSCREENSAVEACTIVE) { screensaver_active = uiParam != 0; return 1; }
    return 0;
}

/* The same name (any case) gives the same id in every process. */
int32_t RegisterWindowMessageA(const char *lpString)
{
    uint32_t h = 2166136261u;
    if (!lpString || !*lpString) return 0;
    for (; *lpString; lpString++) h = (h ^ (uint32_t)toupper((unsigned char)*lpString)) * 16777619u;
    return 0xC000 + (int32_t)(h % 0x4000);
}

/* A form's client window, which is its Handle in Mono's WinForms: the child of a top-level window that
 * carries WM_PROTOCOLS, under the root or in a window manager's frame (depth 2). */
static void post_to_forms(Display *d, Window w, int depth, XEvent *e)
{
    Window root, parent, *children = NULL;
    Atom *protocols = NULL;
    unsigned int n, i;
    int count;
    if (!XQueryTree(d, w, &root, &parent, &children, &n)) return;
    if (depth > 0 && XGetWMProtocols(d, w, &protocols, &count)) {
        if (n > 0) {
            e->xclient.window = children[0];
            e->xclient.data.l[0] = (long)children[0];
            XSendEvent(d, children[0], False, NoEventMask, e);
        }
        XFree(protocols);
    } else if (depth < 2) {
        for (i = 0; i < n; i++) post_to_forms(d, children[i], depth + 1, e);
    }
    if (children) XFree(children);
}

/* A broadcast: a ClientMessage "_SWF_PostMessageAtom" {window, Msg, wParam, lParam} to every form. */
int32_t PostMessageA(void *hWnd, int32_t Msg, int32_t wParam, int32_t lParam)
{
    Display *d;
    XEvent e;
    if ((int32_t)(intptr_t)hWnd != HWND_BROADCAST || !(d = XOpenDisplay(NULL))) return 1;
    memset(&e, 0, sizeof e);
    e.xclient.type = ClientMessage;
    e.xclient.message_type = XInternAtom(d, "_SWF_PostMessageAtom", False);
    e.xclient.format = 32;
    e.xclient.data.l[1] = Msg;
    e.xclient.data.l[2] = wParam;
    e.xclient.data.l[3] = lParam;
    post_to_forms(d, DefaultRootWindow(d), 0, &e);
    XCloseDisplay(d);
    return 1;
}

int32_t SendMessageA(void *hWnd, int32_t Msg, int32_t wParam, int32_t *lParam)
{
    return 0;
}
