/* Stand-ins for the Windows DLLs user32 and kernel32, built into libuser32.so and libkernel32.so
 * (see Makefile) so that Mono finds the DllImport and Declare lines of src/AutoLock.vb.
 * GetTickCount and GetLastInputInfo do the real work: a monotonic clock, and the X server's idle
 * time through the XScreenSaver extension. LockWorkStation, FindWindow, SendMessage and
 * SendMessageW stand in for the session, the monitor and the sound device: they record the call,
 * one line a call, appended to the file named by STUBS_LOG when set, else to standard error. */
#include <stdarg.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <time.h>
#include <X11/Xlib.h>
#include <X11/extensions/scrnsaver.h>

typedef struct { int32_t cbSize; int32_t dwTime; } LASTINPUTINFO;

static void record(const char *format, ...)
{
    const char *path = getenv("STUBS_LOG");
    FILE *out = path ? fopen(path, "a") : stderr;
    va_list args;
    if (!out) return;
    va_start(args, format);
    vfprintf(out, format, args);
    va_end(args);
    fputc('\n', out);
    if (out != stderr) fclose(out);
}

/* Milliseconds since boot, wrapping at 32 bits as on Windows. STUBS_UPTIME_MS, when set, is added
 * to stand in for a machine that has been up that much longer. */
uint32_t GetTickCount(void)
{
    struct timespec now;
    const char *extra = getenv("STUBS_UPTIME_MS");
    clock_gettime(CLOCK_MONOTONIC, &now);
    return (uint32_t)(now.tv_sec * 1000 + now.tv_nsec / 1000000 + (extra ? strtoll(extra, NULL, 10) : 0));
}

/* The tick of the user's last key or mouse input: now less the X server's idle time. */
int32_t GetLastInputInfo(LASTINPUTINFO *plii)
{
    static Display *display;
    static XScreenSaverInfo *info;
    if (!display && !(display = XOpenDisplay(NULL))) return 0;
    if (!info) info = XScreenSaverAllocInfo();
    if (!XScreenSaverQueryInfo(display, DefaultRootWindow(display), info)) return 0;
    plii->dwTime = (int32_t)(GetTickCount() - info->idle);
    return 1;
}

int64_t LockWorkStation(void)
{
    record("LockWorkStation");
    return 1;
}

void *FindWindow(const char *lpClassName, const char *lpWindowName)
{
    record("FindWindow %s %s", lpClassName ? lpClassName : "(null)", lpWindowName ? lpWindowName : "(null)");
    return (void *)1;
}

int32_t SendMessage(int32_t hWnd, int32_t hMsg, int32_t wParam, int32_t lParam)
{
    record("SendMessage %d %d %d %d", hWnd, hMsg, wParam, lParam);
    return 0;
}

intptr_t SendMessageW(intptr_t hWnd, int32_t Msg, intptr_t wParam, intptr_t lParam)
{
    record("SendMessageW %ld %d %ld %ld", (long)hWnd, Msg, (long)wParam, (long)lParam);
    return 0;
}
