/*
 * Stand-in for the dwmapi.dll functions 002's DesktopWindowManager and 001's Dwm declare, for Linux
 * under Mono (built into libdwmapi.dll.so by stubs/Native.targets). There is no Desktop Window
 * Manager here: the colour queries answer with a plain colour, DodgerBlue, the colour
 * DesktopWindowManager itself falls back to when it cannot read the DWM settings; the shadow calls
 * take their values and do nothing.
 */
#include <stdint.h>

#define S_OK 0
#define PLAIN_COLOUR 0xFF1E90FFu /* DodgerBlue, as 0xAARRGGBB */

typedef struct { int32_t cxLeftWidth, cxRightWidth, cyTopHeight, cyBottomHeight; } MARGINS;

typedef struct {
    uint32_t ColorizationColor;
    uint32_t ColorizationAfterglow;
    uint32_t ColorizationColorBalance;
    uint32_t ColorizationAfterglowBalance;
    uint32_t ColorizationBlurBalance;
    uint32_t ColorizationGlassReflectionIntensity;
    uint32_t ColorizationOpaqueBlend;
} DWMCOLORIZATIONPARAMS;

int32_t DwmGetColorizationColor(uint32_t *pcrColorization, int32_t *pfOpaqueBlend)
{
    *pcrColorization = PLAIN_COLOUR;
    *pfOpaqueBlend = 1;
    return S_OK;
}

/* Imported by ordinal, EntryPoint "#127": Mono looks that text up as the symbol name. */
int32_t DwmGetColorizationParameters(DWMCOLORIZATIONPARAMS *dp) __asm__("\"#127\"");
int32_t DwmGetColorizationParameters(DWMCOLORIZATIONPARAMS *dp)
{
    dp->ColorizationColor = PLAIN_COLOUR;
    dp->ColorizationAfterglow = PLAIN_COLOUR;
    dp->ColorizationColorBalance = 100;
    dp->ColorizationAfterglowBalance = 0;
    dp->ColorizationBlurBalance = 0;
    dp->ColorizationGlassReflectionIntensity = 0;
    dp->ColorizationOpaqueBlend = 1;
    return S_OK;
}

int32_t DwmSetWindowAttribute(void *hwnd, uint32_t dwAttribute, const void *pvAttribute, uint32_t cbAttribute)
{
    (void)hwnd; (void)dwAttribute; (void)pvAttribute; (void)cbAttribute;
    return S_OK;
}

int32_t DwmExtendFrameIntoClientArea(void *hwnd, const MARGINS *pMarInset)
{
    (void)hwnd; (void)pMarInset;
    return S_OK;
}
