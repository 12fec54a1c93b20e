/*
 * Stand-in for shell32.dll's SHQueryUserNotificationState, for Linux under Mono (built into
 * libshell32.dll.so by stubs/Native.targets). There is no Windows shell here to be busy, in
 * presentation mode or in quiet time, so the user always accepts notifications.
 */
#define S_OK 0
#define QUNS_ACCEPTS_NOTIFICATIONS 5

int SHQueryUserNotificationState(int *pquns)
{
    *pquns = QUNS_ACCEPTS_NOTIFICATIONS;
    return S_OK;
}
