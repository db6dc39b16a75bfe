/* Stand-in for the few Windows API functions (kernel32, user32) that the OBLEVIO controls, the
   report programs and TripCon call on their way under Mono on Linux. Mapped in by the Mono dllmap
   files OBLEVIO.Common.dll.config, OBLEVIO.ButtonDropDown.dll.config and the programs' <exe>.config. */
#include <string.h>
#include <stdio.h>
#include <sys/utsname.h>
#include <X11/Xlib.h>
#include <time.h>

/* OSVERSIONINFOA: the size field, major, minor, build, platform id and 128 characters of text. */
typedef struct {
    int dwOSVersionInfoSize;
    int dwMajorVersion;
    int dwMinorVersion;
    int dwBuildNumber;
    int dwPlatformId;
    char szCSDVersion[128];
} OSVERSIONINFOA;

/* Platform id of a Unix system (as .NET's PlatformID.Unix): none of the Windows platforms 0..2. */
#define VER_PLATFORM_UNIX 4

/* Reports the running kernel: "Linux 6.1.0-13-amd64" gives 6, 1, 0 and that text. */
int GetVersionExA(OSVERSIONINFOA *info)
{
    struct utsname u;
    if (info == NULL || info->dwOSVersionInfoSize < (int)sizeof(OSVERSIONINFOA) || uname(&u) != 0)
        return 0;
    info->dwMajorVersion = info->dwMinorVersion = info->dwBuildNumber = 0;
    sscanf(u.release, "%d.%d.%d", &info->dwMajorVersion, &info->dwMinorVersion, &info->dwBuildNumber);
    info->dwPlatformId = VER_PLATFORM_UNIX;
    snprintf(info->szCSDVersion, sizeof info->szCSDVersion, "%s %s", u.sysname, u.release);
    return 1;
}

/* Mono's Windows Forms draws its own caret, so there is none to hide or show here. */
int HideCaret(void *hwnd) { return 1; }
int ShowCaret(void *hwnd) { return 1; }

#define WM_CLOSE 0x10

/* Under Mono's X11 driver a window handle is an X window, so WM_CLOSE is posted as the window
   manager's close request (WM_PROTOCOLS / WM_DELETE_WINDOW), which Mono turns into WM_CLOSE for that
   window. Like the real call it queues the message and does not wait; any other message, or no
   display, is not posted (FALSE). */
int PostMessage(void *hwnd, int msg, void *wparam, void *lparam)
{
    Display *d;
    XEvent ev;
    Status ok;
    Window w = (Window)(unsigned long)hwnd;
    if (w == 0 || msg != WM_CLOSE || (d = XOpenDisplay(NULL)) == NULL)
        return 0;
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

/* There is no Windows window list to search here: a window's children are taken to exist while the
   window does, so the first child of a window is reported as the window itself (the desktop's as 1). */
void *FindWindowEx(void *parent, void *childAfter, const char *className, const char *windowName)
{
    return parent != 0 ? parent : (void *)1;
}

/* There is no Windows clipboard viewer chain: a window joins none, so it has no next viewer (NULL)
   and gets no clipboard messages; leaving the chain succeeds. */
void *SetClipboardViewer(void *hwnd) { return 0; }
int ChangeClipboardChain(void *hwnd, void *next) { return 1; }

/* The performance counter is the monotonic clock in nanoseconds: 10^9 counts a second. */
int QueryPerformanceFrequency(long long *frequency)
{
    *frequency = 1000000000LL;
    return 1;
}

int QueryPerformanceCounter(long long *count)
{
    struct timespec ts;
    if (clock_gettime(CLOCK_MONOTONIC, &ts) != 0)
        return 0;
    *count = (long long)ts.tv_sec * 1000000000LL + ts.tv_nsec;
    return 1;
}

/* The ANSI name of FindWindowEx, as the barometer thread of 038 declares it. */
void *FindWindowExA(void *parent, void *childAfter, const char *className, const char *windowName)
{
    return FindWindowEx(parent, childAfter, className, windowName);
}
