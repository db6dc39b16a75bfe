/*
 * Stand-in for the Windows system library kernel32.dll, for Mono on Linux (mapped by a dllmap in the
 * calling assembly's .config). It holds the clock calls of 043 SetTime:
 * - GetSystemTime / SetSystemTime (043 SetTime): a clock of its own, the machine's UTC clock plus an
 *   offset kept in a file (KERNEL32_CLOCK_FILE, else /tmp/kernel32-clock-offset). Setting the time
 *   moves that offset; the machine's clock is never changed.
 */
#include <stdio.h>
#include <stdlib.h>
#include <stdint.h>
#include <time.h>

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
