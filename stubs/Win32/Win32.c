/* Stands in for the Windows DLLs user32.dll and kernel32.dll, with the entry points that the kiosk's
   Win32 class (ElreVex/src/Win32.vb) declares; Mono loads it in their place through the dllmap in
   ElreVex.exe.config. The key and window calls do nothing; the times are real: milliseconds since the
   machine started, and the last input of the X display (its MIT-SCREEN-SAVER extension) on that clock. */
#include <stdint.h>
#include <time.h>
#include <X11/Xlib.h>
#include <X11/extensions/scrnsaver.h>

typedef struct { uint32_t cbSize; uint32_t dwTime; } LASTINPUTINFO;

uint64_t GetTickCount64(void)
{
    struct timespec now;
    clock_gettime(CLOCK_MONOTONIC, &now);
    return (uint64_t)now.tv_sec * 1000 + now.tv_nsec / 1000000;
}

/* Without a display or its extension it fails as Windows' does: 0, dwTime untouched. */
int GetLastInputInfo(LASTINPUTINFO *plii)
{
    int ok = 0, event, error;
    Display *display = XOpenDisplay(NULL);
    if (!display) return 0;
    XScreenSaverInfo *info = XScreenSaverAllocInfo();
    if (info && XScreenSaverQueryExtension(display, &event, &error) &&
        XScreenSaverQueryInfo(display, DefaultRootWindow(display), info)) {
        plii->dwTime = (uint32_t)(GetTickCount64() - info->idle);
        ok = 1;
    }
    if (info) XFree(info);
    XCloseDisplay(display);
    return ok;
}

void keybd_event(uint8_t bVk, uint8_t bScan, uint32_t dwFlags, uint32_t dwExtraInfo) { }

int SetForegroundWindow(void *hWnd) { return 1; }

void *GetForegroundWindow(void) { return 0; }

uint32_t GetWindowThreadProcessId(void *hWnd, uint32_t *lpdwProcessId) { return 0; }
