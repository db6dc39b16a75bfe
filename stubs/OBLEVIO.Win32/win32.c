/* Stand-in for the few Windows API functions (kernel32, user32, winmm) that the OBLEVIO controls, the
   report programs and TripCon call on their way under Mono on Linux. Mapped in by the Mono dllmap
   files OBLEVIO.Common.dll.config, OBLEVIO.ButtonDropDown.dll.config and the programs' <exe>.config. */
#include <string.h>
#include <strings.h>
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

/* kernel32's clock calls of 043 SetTime, GetSystemTime / SetSystemTime: a clock of its own, the
   machine's UTC clock plus an offset kept in a file (KERNEL32_CLOCK_FILE, else
   /tmp/kernel32-clock-offset). Setting the time moves that offset; the machine's clock is never changed. */
#include <stdlib.h>
#include <stdint.h>

typedef struct {
    uint16_t wYear, wMonth, wDayOfWeek, wDay, wHour, wMinute, wSecond, wMilliseconds;
} SYSTEMTIME;

static const char *clock_file(void)
{
    const char *f = getenv("KERNEL32_CLOCK_FILE");
    return (f && *f) ? f : "/tmp/kernel32-clock-offset";
}

/* Offset of this clock against the machine's, in milliseconds. */
static long long read_offset(void)
{
    long long ms = 0;
    FILE *fp = fopen(clock_file(), "r");
    if (fp) {
        if (fscanf(fp, "%lld", &ms) != 1) ms = 0;
        fclose(fp);
    }
    return ms;
}

static long long machine_ms(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_REALTIME, &ts);
    return (long long)ts.tv_sec * 1000 + ts.tv_nsec / 1000000;
}

void GetSystemTime(SYSTEMTIME *st)
{
    long long ms = machine_ms() + read_offset();
    time_t secs = (time_t)(ms / 1000);
    struct tm tm;
    gmtime_r(&secs, &tm);
    st->wYear = tm.tm_year + 1900;
    st->wMonth = tm.tm_mon + 1;
    st->wDayOfWeek = tm.tm_wday;
    st->wDay = tm.tm_mday;
    st->wHour = tm.tm_hour;
    st->wMinute = tm.tm_min;
    st->wSecond = tm.tm_sec;
    st->wMilliseconds = ms % 1000;
}

int SetSystemTime(const SYSTEMTIME *st)
{
    struct tm tm = {0};
    tm.tm_year = st->wYear - 1900;
    tm.tm_mon = st->wMonth - 1;
    tm.tm_mday = st->wDay;
    tm.tm_hour = st->wHour;
    tm.tm_min = st->wMinute;
    tm.tm_sec = st->wSecond;
    long long wanted = (long long)timegm(&tm) * 1000 + st->wMilliseconds;
    FILE *fp = fopen(clock_file(), "w");
    if (!fp) return 0;
    fprintf(fp, "%lld\n", wanted - machine_ms());
    return fclose(fp) == 0;
}

/* The other user32 calls on TripCon's way. There is no Windows message queue or window manager to
   command here: a message sent is not delivered (0), a window is not animated (FALSE, the form shows
   it as usual), the machine is not shut down (FALSE); releasing the mouse capture succeeds. */
long SendMessage(void *hwnd, unsigned int msg, void *wparam, void *lparam) { return 0; }
long SendMessageA(void *hwnd, unsigned int msg, void *wparam, void *lparam) { return 0; }
long SendMessageW(void *hwnd, unsigned int msg, void *wparam, void *lparam) { return 0; }
int ReleaseCapture(void) { return 1; }
int AnimateWindow(void *hwnd, unsigned int time, unsigned int flags) { return 0; }
int ExitWindowsEx(unsigned int flags, unsigned int reason) { return 0; }
void *FindWindowExA(void *parent, void *childAfter, const char *className, const char *windowName)
{
    return FindWindowEx(parent, childAfter, className, windowName);
}

/* There are no GDI device contexts to draw in: selecting a font into one gives no previous object
   and deleting succeeds. A path is shown as it is (no ellipsis fitted to a width). */
void *SelectObject(void *hdc, void *obj) { return 0; }
int DeleteObject(void *obj) { return 1; }
int PathCompactPath(void *hdc, char *path, int width) { return 1; }

/* kernel32's GetShortPathName: Linux paths have no short (8.3) form, so a path is its own short form.
   Returns its length, or the size needed (with the terminating zero) when the buffer is too small. */
unsigned int GetShortPathName(const char *longPath, char *shortPath, unsigned int size)
{
    unsigned int length = (unsigned int)strlen(longPath);
    if (length + 1 > size)
        return length + 1;
    memcpy(shortPath, longPath, length + 1);
    return length;
}

/* winmm's mciSendStringA for TripCon's sound recording ("open new type waveaudio alias <name>",
   "record", "stop", "save <name> <file>", "close"). There is no sound device here: the stand-in
   microphone hears silence, so a saved recording is as long as the device recorded (between "record"
   and "stop") and silent, in the wave format of a new waveaudio device: PCM, mono, 8 bit, 11025 Hz.
   A command that names no open device or that the stand-in doesn't know gives a nonzero error. */
#define MCI_RATE 11025
#define MCI_ERROR_COMMAND 1
#define MCI_ERROR_DEVICE 2
#define MCI_ERROR_FILE 3
#define MCI_DEVICES 4

typedef struct {
    char alias[64];
    int open, recording;
    double started, recorded; /* seconds */
} MCI_DEVICE;

static MCI_DEVICE mci_devices[MCI_DEVICES];

static double mci_now(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return ts.tv_sec + ts.tv_nsec / 1e9;
}

static MCI_DEVICE *mci_find(const char *alias)
{
    for (int i = 0; i < MCI_DEVICES; i++)
        if (mci_devices[i].open && strcasecmp(mci_devices[i].alias, alias) == 0)
            return &mci_devices[i];
    return NULL;
}

static void put32(FILE *f, uint32_t v) { fputc(v & 255, f); fputc(v >> 8 & 255, f); fputc(v >> 16 & 255, f); fputc(v >> 24, f); }
static void put16(FILE *f, uint16_t v) { fputc(v & 255, f); fputc(v >> 8, f); }

static int mci_save(MCI_DEVICE *dev, const char *file)
{
    uint32_t samples = (uint32_t)(dev->recorded * MCI_RATE);
    FILE *f = fopen(file, "wb");
    if (f == NULL)
        return MCI_ERROR_FILE;
    fwrite("RIFF", 1, 4, f); put32(f, 36 + samples + (samples & 1)); fwrite("WAVE", 1, 4, f);
    fwrite("fmt ", 1, 4, f); put32(f, 16);
    put16(f, 1); put16(f, 1); put32(f, MCI_RATE); put32(f, MCI_RATE); put16(f, 1); put16(f, 8);
    fwrite("data", 1, 4, f); put32(f, samples);
    for (uint32_t i = 0; i < samples + (samples & 1); i++)
        fputc(0x80, f); /* 8-bit silence */
    return fclose(f) == 0 ? 0 : MCI_ERROR_FILE;
}

int mciSendStringA(const char *command, char *returnString, int returnLength, int callback)
{
    char verb[16] = "", name[64] = "", rest[1024] = "";
    if (sscanf(command, "%15s %63s %1023[^\n]", verb, name, rest) < 2)
        return MCI_ERROR_COMMAND;
    if (strcasecmp(verb, "open") == 0) {
        char type[32], alias[64];
        if (strcasecmp(name, "new") != 0 || sscanf(rest, "type %31s alias %63s", type, alias) != 2 || strcasecmp(type, "waveaudio") != 0)
            return MCI_ERROR_COMMAND;
        if (mci_find(alias) != NULL)
            return MCI_ERROR_DEVICE;
        for (int i = 0; i < MCI_DEVICES; i++)
            if (!mci_devices[i].open) {
                memset(&mci_devices[i], 0, sizeof mci_devices[i]);
                snprintf(mci_devices[i].alias, sizeof mci_devices[i].alias, "%s", alias);
                mci_devices[i].open = 1;
                return 0;
            }
        return MCI_ERROR_DEVICE;
    }
    MCI_DEVICE *dev = mci_find(name);
    if (dev == NULL)
        return MCI_ERROR_DEVICE;
    if (strcasecmp(verb, "record") == 0) {
        if (!dev->recording) { dev->recording = 1; dev->started = mci_now(); }
    } else if (strcasecmp(verb, "stop") == 0) {
        if (dev->recording) { dev->recording = 0; dev->recorded += mci_now() - dev->started; }
    } else if (strcasecmp(verb, "save") == 0) {
        return rest[0] != 0 ? mci_save(dev, rest) : MCI_ERROR_COMMAND;
    } else if (strcasecmp(verb, "close") == 0) {
        dev->open = 0;
    } else {
        return MCI_ERROR_COMMAND;
    }
    return 0;
}
