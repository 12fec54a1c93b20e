/*
 * Stand-in for the two dwmapi.dll functions 002's DesktopWindowManager declares, for Linux under
 * Mono (built into libdwmapi.dll.so by stubs/Native.targets). There is no Desktop Window Manager
 * here: both answer with a plain colour, DodgerBlue, the colour DesktopWindowManager itself falls
 * back to when it cannot read the DWM settings.
 */
#include <stdint.h>

#define S_OK 0
#define PLAIN_COLOUR 0xFF1E90FFu /* DodgerBlue, as 0xAARRGGBB */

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
