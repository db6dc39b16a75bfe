/* Stand-in for the few Windows API functions (kernel32, user32) that the OBLEVIO controls call on
   their way under Mono on Linux. Mapped in by the Mono dllmap files OBLEVIO.Common.dll.config and
   OBLEVIO.ButtonDropDown.dll.config. */
#include <string.h>
#include <stdio.h>
#include <sys/utsname.h>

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

/* There is no Windows message queue to post into: the message is not posted (FALSE), as the
   real call answers when it cannot post. */
int PostMessage(void *hwnd, int msg, void *wparam, void *lparam) { return 0; }
