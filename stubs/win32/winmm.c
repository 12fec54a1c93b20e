/*
 * Stand-in for winmm.dll's mciSendString, for Linux under Mono (built into libwinmm.dll.so by
 * stubs/Native.targets). There is no MCI device here: every command is taken and nothing plays.
 * The name is the ANSI one Mono looks up for 001 Utility.Audio's declaration.
 */
#define MMSYSERR_NOERROR 0u

unsigned int mciSendStringA(const char *lpstrCommand, char *lpstrReturnString, unsigned int uReturnLength,
                            void *hwndCallback)
{
    (void)lpstrCommand; (void)hwndCallback;
    if (lpstrReturnString != 0 && uReturnLength > 0) lpstrReturnString[0] = '\0';
    return MMSYSERR_NOERROR;
}
