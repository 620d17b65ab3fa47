/* Stand-in for Windows' user32.dll, for clsIdleTime only: GetLastInputInfo answers the time of
 * the last keyboard or mouse input from the X server's idle time (XScreenSaverQueryInfo), on the
 * clock of Mono's Environment.TickCount (milliseconds of CLOCK_MONOTONIC_COARSE, so that the last
 * input is never later than a tick count read after it). The program reaches it
 * through the dllmap user32.dll -> libuser32.so in its .exe.config; the build compiles it with
 * gcc against libX11 and libXss into out/libuser32.so. */
#include <stdint.h>
#include <time.h>
#include <X11/Xlib.h>
#include <X11/extensions/scrnsaver.h>

typedef struct { uint32_t cbSize; uint32_t dwTime; } LASTINPUTINFO;

static Display *display;

int GetLastInputInfo(LASTINPUTINFO *plii)
{
    XScreenSaverInfo info;
    struct timespec now;
    int event_base, error_base;

    if (!display) display = XOpenDisplay(NULL);
    if (!display || !XScreenSaverQueryExtension(display, &event_base, &error_base)) return 0;
    if (!XScreenSaverQueryInfo(display, DefaultRootWindow(display), &info)) return 0;
    clock_gettime(CLOCK_MONOTONIC_COARSE, &now);
    plii->dwTime = (uint32_t)((uint64_t)now.tv_sec * 1000 + now.tv_nsec / 1000000 - info.idle);
    return 1;
}
