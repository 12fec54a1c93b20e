/*
 * Stand-in for the few user32.dll functions the libraries call, for Linux under Mono (built into
 * libuser32.dll.so by stubs/Native.targets). There is no Win32 window manager here: each function
 * does nothing and answers what "done, nothing to do" means for its caller. The names are the ANSI
 * ones (…A) that Mono looks up for the declarations without CharSet or with CharSet.Auto.
 */
#include <stdint.h>
#include <time.h>

typedef struct { uint32_t cbSize; uint32_t dwTime; } LASTINPUTINFO;

/* 002 WindowSizer sends WM_NCLBUTTONDOWN to start the system resize loop; there is none here. */
intptr_t SendMessageA(void *hWnd, uint32_t Msg, uintptr_t wParam, intptr_t lParam)
{
    (void)hWnd; (void)Msg; (void)wParam; (void)lParam;
    return 0;
}

/* Nothing holds a Win32 mouse capture here, so releasing it succeeds. */
int ReleaseCapture(void)
{
    return 1;
}

/* 001 UserIdle: the last input is the time of the call (milliseconds since boot, the clock of
 * Environment.TickCount under Mono), so the user is never idle. */
int GetLastInputInfo(LASTINPUTINFO *plii)
{
    struct timespec now;
    clock_gettime(CLOCK_MONOTONIC, &now);
    plii->dwTime = (uint32_t)(now.tv_sec * 1000 + now.tv_nsec / 1000000);
    return 1;
}

/* 001's BitmapExtensions.ToIcon releases the HICON that Bitmap.GetHicon made. Under Mono that
 * handle is not a Win32 icon, so there is nothing to destroy here. */
int DestroyIcon(void *hIcon)
{
    (void)hIcon;
    return 1;
}
