/*
 * Stand-in for the Windows library user32.dll, for running BrireRix under Mono
 * on Linux/X11. Mono loads this as libuser32.so for `Declare ... Lib "user32"`.
 *
 *  SystemParametersInfoA: stands in for the desktop. SPI_SETDESKWALLPAPER (20)
 *    reports "desktop wallpaper set to <path>" on stdout, and appends the same
 *    line to the file named by $STANDIN_LOG when set; returns 1.
 *    Any other action returns 0.
 *  ScreenToClient: real conversion through X11. Mono's control handle is its
 *    X window, whose origin is the control's client (0,0).
 *
 * Build: gcc -shared -fPIC -O2 -o stubs/user32/libuser32.so stubs/user32/user32.c -lX11
 */
#include <stdio.h>
#include <stdlib.h>
#include <X11/Xlib.h>

#define SPI_SETDESKWALLPAPER 20

typedef struct { int x, y; } POINTAPI;

int SystemParametersInfoA(int uAction, int uParam, const char *lpvParam, int fuWinIni)
{
    const char *log;
    FILE *f;
    (void)uParam; (void)fuWinIni;
    if (uAction != SPI_SETDESKWALLPAPER)
        return 0;
    if (!lpvParam)
        lpvParam = "";
    printf("desktop wallpaper set to %s\n", lpvParam);
    fflush(stdout);
    log = getenv("STANDIN_LOG");
    if (log && *log && (f = fopen(log, "a")) != NULL) {
        fprintf(f, "desktop wallpaper set to %s\n", lpvParam);
        fclose(f);
    }
    return 1;
}

static Display *dpy;
static int x_failed;
static int (*old_handler)(Display *, XErrorEvent *);

/* Catch errors (e.g. BadWindow) on our own connection; pass others on to Mono's handler. */
static int on_x_error(Display *d, XErrorEvent *e)
{
    if (d == dpy) { x_failed = 1; return 0; }
    return old_handler ? old_handler(d, e) : 0;
}

int ScreenToClient(int hwnd, POINTAPI *lpPoint)
{
    int cx, cy, ok;
    Window child;
    if (!lpPoint || hwnd == 0)
        return 0;
    if (!dpy && !(dpy = XOpenDisplay(NULL)))
        return 0;
    x_failed = 0;
    old_handler = XSetErrorHandler(on_x_error);
    ok = XTranslateCoordinates(dpy, DefaultRootWindow(dpy), (Window)(unsigned int)hwnd,
                               lpPoint->x, lpPoint->y, &cx, &cy, &child);
    XSync(dpy, False);
    XSetErrorHandler(old_handler);
    if (!ok || x_failed)
        return 0;
    lpPoint->x = cx;
    lpPoint->y = cy;
    return 1;
}
