/* Stand-in for the Windows user32 library (not to be had under Mono/Linux): PostMessage as the report
 * programs call it to tell TripCon's wait window that the report is done. Under Mono's X11 driver a
 * window handle is an X window, so WM_CLOSE is posted as the window manager's close request
 * (WM_PROTOCOLS / WM_DELETE_WINDOW), which Mono turns into WM_CLOSE for that window. */
#include <X11/Xlib.h>
#include <string.h>

#define WM_CLOSE 0x10

static int post_close(Window w)
{
    Display *d = XOpenDisplay(NULL);
    XEvent ev;
    Status ok;
    if (d == NULL) return 0;
    memset(&ev, 0, sizeof ev);
    ev.xclient.type = ClientMessage;
    ev.xclient.window = w;
    ev.xclient.message_type = XInternAtom(d, "WM_PROTOCOLS", False);
    ev.xclient.format = 32;
    ev.xclient.data.l[0] = (long)XInternAtom(d, "WM_DELETE_WINDOW", False);
    ev.xclient.data.l[1] = CurrentTime;
    ok = XSendEvent(d, w, False, NoEventMask, &ev);
    XSync(d, False);
    XCloseDisplay(d);
    return ok != 0;
}

int PostMessage(void *hWnd, int msg, int wParam, int lParam)
{
    (void)wParam; (void)lParam;
    if (hWnd == NULL || msg != WM_CLOSE) return 0;
    return post_close((Window)(unsigned long)hWnd);
}

int PostMessageA(void *hWnd, int msg, int wParam, int lParam) { return PostMessage(hWnd, msg, wParam, lParam); }
int PostMessageW(void *hWnd, int msg, int wParam, int lParam) { return PostMessage(hWnd, msg, wParam, lParam); }
