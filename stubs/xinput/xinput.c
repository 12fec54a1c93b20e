/*
 * Stand-in for the XInput controller library (xinput1_3.dll / xinput1_4.dll) on Linux under Mono.
 * Built with gcc into libxinput1_3.dll.so and libxinput1_4.dll.so (stubs/Native.targets), the names
 * Mono looks up for Lib "xinput1_3.dll" / "xinput1_4.dll"; it finds them on LD_LIBRARY_PATH. There
 * are no controllers here: every call reads the state file afresh and answers with what it says at
 * the time of the call.
 *
 * The state file is named by the environment variable XBDS_XINPUT_STATE. A missing variable, a
 * missing file or a slot without a line means that slot has no controller (ERROR_DEVICE_NOT_CONNECTED,
 * 1167). Format: plain text, '#' starts a comment, blank lines are skipped, one line per slot made of
 * key=value words separated by spaces. Keys (any order; a key left out counts as 0 / no / empty):
 *
 *   slot=0..3                  which controller the line is for (required; the first line wins)
 *   connected=yes|no           default yes; no is the same as leaving the line out
 *   battery=disconnected|wired|alkaline|nimh|unknown   gamepad battery type
 *   level=empty|low|medium|full                         gamepad battery level
 *   headset=yes|no             headset plugged into the pad; no: headset queries return 1167
 *   headset_battery=...        headset battery type, words as for battery
 *   headset_level=...          headset battery level, words as for level
 *   buttons=N                  pressed buttons as a bit mask (decimal or 0x hex): DPAD_UP 0x1,
 *                              DPAD_DOWN 0x2, DPAD_LEFT 0x4, DPAD_RIGHT 0x8, START 0x10, BACK 0x20,
 *                              LEFT_THUMB 0x40, RIGHT_THUMB 0x80, LEFT_SHOULDER 0x100,
 *                              RIGHT_SHOULDER 0x200, A 0x1000, B 0x2000, X 0x4000, Y 0x8000
 *   lt=0..255 rt=0..255        triggers
 *   lx= ly= rx= ry=            sticks, -32768..32767
 *   type=N subtype=N flags=N   capabilities: type (1 gamepad), subtype (1 gamepad, 2 wheel, ...),
 *                              flags (0x1 force feedback, 0x2 wireless, 0x4 voice, 0x8 plug-in
 *                              modules, 0x10 no navigation)
 *   caps_buttons=N caps_lt= caps_rt= caps_lx= caps_ly= caps_rx= caps_ry=
 *                              capabilities: supported buttons and the resolution of each control
 *   caps_motor_l=N caps_motor_r=N   capabilities: vibration motor ranges (0 = no motor)
 *
 * Example:
 *   slot=0 battery=alkaline level=full headset=yes headset_battery=nimh headset_level=medium type=1 subtype=1 flags=0x6
 *   slot=2 battery=nimh level=low buttons=0x1010 lt=255 lx=-32768 ry=12000
 *
 * XInputGetState's packet number goes up by one each time the state of that slot differs from the
 * previous call's.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define ERROR_SUCCESS 0u
#define ERROR_DEVICE_NOT_CONNECTED 1167u
#define BATTERY_DEVTYPE_HEADSET 1

typedef struct { unsigned char BatteryType, BatteryLevel; } XINPUT_BATTERY_INFORMATION;
typedef struct {
    unsigned short wButtons;
    unsigned char bLeftTrigger, bRightTrigger;
    short sThumbLX, sThumbLY, sThumbRX, sThumbRY;
} XINPUT_GAMEPAD;
typedef struct { unsigned int dwPacketNumber; XINPUT_GAMEPAD Gamepad; } XINPUT_STATE;
typedef struct { unsigned short wLeftMotorSpeed, wRightMotorSpeed; } XINPUT_VIBRATION;
typedef struct {
    unsigned char Type, SubType;
    unsigned short Flags;
    XINPUT_GAMEPAD Gamepad;
    XINPUT_VIBRATION Vibration;
} XINPUT_CAPABILITIES;

typedef struct {
    int connected, headset;
    XINPUT_BATTERY_INFORMATION pad_battery, headset_battery;
    XINPUT_GAMEPAD gamepad;
    XINPUT_CAPABILITIES caps;
} SLOT;

static const char *battery_types[] = { "disconnected", "wired", "alkaline", "nimh", NULL };
static const char *battery_levels[] = { "empty", "low", "medium", "full", NULL };

/* A word from the list gives its index; "unknown" is BATTERY_TYPE_UNKNOWN; else a number. */
static long word_value(const char *value, const char **words)
{
    for (int i = 0; words != NULL && words[i] != NULL; i++)
        if (strcmp(value, words[i]) == 0) return i;
    if (strcmp(value, "unknown") == 0) return 0xFF;
    if (strcmp(value, "yes") == 0) return 1;
    if (strcmp(value, "no") == 0) return 0;
    return strtol(value, NULL, 0);
}

static void set_key(SLOT *s, const char *key, const char *value)
{
    long n = word_value(value, strstr(key, "battery") ? battery_types
                               : strstr(key, "level") ? battery_levels : NULL);
    if (!strcmp(key, "connected")) s->connected = n != 0;
    else if (!strcmp(key, "battery")) s->pad_battery.BatteryType = n;
    else if (!strcmp(key, "level")) s->pad_battery.BatteryLevel = n;
    else if (!strcmp(key, "headset")) s->headset = n != 0;
    else if (!strcmp(key, "headset_battery")) s->headset_battery.BatteryType = n;
    else if (!strcmp(key, "headset_level")) s->headset_battery.BatteryLevel = n;
    else if (!strcmp(key, "buttons")) s->gamepad.wButtons = n;
    else if (!strcmp(key, "lt")) s->gamepad.bLeftTrigger = n;
    else if (!strcmp(key, "rt")) s->gamepad.bRightTrigger = n;
    else if (!strcmp(key, "lx")) s->gamepad.sThumbLX = n;
    else if (!strcmp(key, "ly")) s->gamepad.sThumbLY = n;
    else if (!strcmp(key, "rx")) s->gamepad.sThumbRX = n;
    else if (!strcmp(key, "ry")) s->gamepad.sThumbRY = n;
    else if (!strcmp(key, "type")) s->caps.Type = n;
    else if (!strcmp(key, "subtype")) s->caps.SubType = n;
    else if (!strcmp(key, "flags")) s->caps.Flags = n;
    else if (!strcmp(key, "caps_buttons")) s->caps.Gamepad.wButtons = n;
    else if (!strcmp(key, "caps_lt")) s->caps.Gamepad.bLeftTrigger = n;
    else if (!strcmp(key, "caps_rt")) s->caps.Gamepad.bRightTrigger = n;
    else if (!strcmp(key, "caps_lx")) s->caps.Gamepad.sThumbLX = n;
    else if (!strcmp(key, "caps_ly")) s->caps.Gamepad.sThumbLY = n;
    else if (!strcmp(key, "caps_rx")) s->caps.Gamepad.sThumbRX = n;
    else if (!strcmp(key, "caps_ry")) s->caps.Gamepad.sThumbRY = n;
    else if (!strcmp(key, "caps_motor_l")) s->caps.Vibration.wLeftMotorSpeed = n;
    else if (!strcmp(key, "caps_motor_r")) s->caps.Vibration.wRightMotorSpeed = n;
}

/* Reads the state file now; returns 1 with *s filled when the slot's pad is connected. */
static int read_slot(unsigned int index, SLOT *s)
{
    const char *path = getenv("XBDS_XINPUT_STATE");
    FILE *f = path ? fopen(path, "r") : NULL;
    char line[1024];
    int found = 0;

    memset(s, 0, sizeof *s);
    if (f == NULL) return 0;
    if (index > 3) { fclose(f); return 0; }
    while (!found && fgets(line, sizeof line, f) != NULL) {
        SLOT candidate;
        long slot = -1;
        char *hash = strchr(line, '#'), *save = NULL;

        if (hash) *hash = '\0';
        memset(&candidate, 0, sizeof candidate);
        candidate.connected = 1;
        for (char *word = strtok_r(line, " \t\r\n", &save); word; word = strtok_r(NULL, " \t\r\n", &save)) {
            char *eq = strchr(word, '=');
            if (eq == NULL) continue;
            *eq = '\0';
            if (!strcmp(word, "slot")) slot = strtol(eq + 1, NULL, 0);
            else set_key(&candidate, word, eq + 1);
        }
        if (slot == (long)index) { *s = candidate; found = 1; }
    }
    fclose(f);
    return found && s->connected;
}

unsigned int XInputGetBatteryInformation(unsigned int dwUserIndex, unsigned char devType,
                                         XINPUT_BATTERY_INFORMATION *pBatteryInformation)
{
    SLOT s;
    if (!read_slot(dwUserIndex, &s)) return ERROR_DEVICE_NOT_CONNECTED;
    if (devType == BATTERY_DEVTYPE_HEADSET) {
        if (!s.headset) return ERROR_DEVICE_NOT_CONNECTED;
        *pBatteryInformation = s.headset_battery;
    } else {
        *pBatteryInformation = s.pad_battery;
    }
    return ERROR_SUCCESS;
}

unsigned int XInputGetState(unsigned int dwUserIndex, XINPUT_STATE *pState)
{
    static XINPUT_GAMEPAD last[4];
    static unsigned int packet[4];
    SLOT s;

    if (!read_slot(dwUserIndex, &s)) return ERROR_DEVICE_NOT_CONNECTED;
    if (memcmp(&last[dwUserIndex], &s.gamepad, sizeof s.gamepad) != 0 || packet[dwUserIndex] == 0) {
        last[dwUserIndex] = s.gamepad;
        packet[dwUserIndex]++;
    }
    pState->dwPacketNumber = packet[dwUserIndex];
    pState->Gamepad = s.gamepad;
    return ERROR_SUCCESS;
}

unsigned int XInputGetCapabilities(unsigned int dwUserIndex, unsigned int dwFlags,
                                   XINPUT_CAPABILITIES *pCapabilities)
{
    SLOT s;
    (void)dwFlags; /* XINPUT_FLAG_GAMEPAD: the type= of the file is reported as written */
    if (!read_slot(dwUserIndex, &s)) return ERROR_DEVICE_NOT_CONNECTED;
    *pCapabilities = s.caps;
    return ERROR_SUCCESS;
}

/* No motors here: a connected pad accepts the vibration and nothing moves. */
unsigned int XInputSetState(unsigned int dwUserIndex, XINPUT_VIBRATION *pVibration)
{
    SLOT s;
    (void)pVibration;
    return read_slot(dwUserIndex, &s) ? ERROR_SUCCESS : ERROR_DEVICE_NOT_CONNECTED;
}
