/*
 * Stand-in for the Windows DLLs the program declares (user32, winmm), which do not exist here.
 * Built by the vbproj into <bin>/libwinapi.so; App.config maps the DLL names onto it (Mono dllmap).
 * It answers as a machine with no sound device and one fixed 1024x768, 32-bit, 60 Hz display.
 */
#include <stddef.h>
#include <stdint.h>
#include <strings.h>

/* user32 ----------------------------------------------------------------------------------- */

#define DM_BITSPERPEL        0x00040000
#define DM_PELSWIDTH         0x00080000
#define DM_PELSHEIGHT        0x00100000
#define DM_DISPLAYFLAGS      0x00200000
#define DM_DISPLAYFREQUENCY  0x00400000

#define ENUM_CURRENT_SETTINGS   (-1)
#define ENUM_REGISTRY_SETTINGS  (-2)

#define DISP_CHANGE_SUCCESSFUL  0
#define DISP_CHANGE_BADMODE     (-2)

/* The ANSI DEVMODE as far as the program's DevMode structure (DisplaySettings.vb) reaches: same
 * fields, same offsets (dmPelsWidth at 108, dmDisplayFrequency at 120), 124 bytes. Nothing is
 * written past it, since the caller's buffer ends there. */
typedef struct {
    char     dmDeviceName[32];
    int16_t  dmSpecVersion, dmDriverVersion, dmSize, dmDriverExtra;
    int32_t  dmFields;
    int16_t  dmOrientation, dmPaperSize, dmPaperLength, dmPaperWidth, dmScale, dmCopies,
             dmDefaultSource, dmPrintQuality, dmColor, dmDuplex, dmYResolution, dmTTOption,
             dmCollate;
    char     dmFormName[32];
    int16_t  dmLogPixels;
    int16_t  dmBitsPerPel;
    int32_t  dmPelsWidth, dmPelsHeight, dmDisplayFlags, dmDisplayFrequency;
} DEVMODE_VB;

_Static_assert(offsetof(DEVMODE_VB, dmPelsWidth) == 108, "DEVMODE layout");
_Static_assert(sizeof(DEVMODE_VB) == 124, "DEVMODE size");

/* Mode 0 is the only mode; the current and the registry settings are that mode too. */
int EnumDisplaySettingsA(const char *device, int32_t modeNum, DEVMODE_VB *dm)
{
    (void)device;
    if (dm == NULL || (modeNum != 0 && modeNum != ENUM_CURRENT_SETTINGS && modeNum != ENUM_REGISTRY_SETTINGS))
        return 0;
    dm->dmFields = DM_BITSPERPEL | DM_PELSWIDTH | DM_PELSHEIGHT | DM_DISPLAYFLAGS | DM_DISPLAYFREQUENCY;
    dm->dmBitsPerPel = 32;
    dm->dmPelsWidth = 1024;
    dm->dmPelsHeight = 768;
    dm->dmDisplayFlags = 0;
    dm->dmDisplayFrequency = 60;
    return 1;
}

/* A mode with no fields (or none at all) is a return to the registry mode; any other mode must
 * be the one mode, in each field it names. Frequencies 0 and 1 mean the hardware default. */
int32_t ChangeDisplaySettingsA(const DEVMODE_VB *dm, uint32_t flags)
{
    (void)flags;
    if (dm == NULL || dm->dmFields == 0)
        return DISP_CHANGE_SUCCESSFUL;
    if ((dm->dmFields & DM_PELSWIDTH) && dm->dmPelsWidth != 1024)
        return DISP_CHANGE_BADMODE;
    if ((dm->dmFields & DM_PELSHEIGHT) && dm->dmPelsHeight != 768)
        return DISP_CHANGE_BADMODE;
    if ((dm->dmFields & DM_BITSPERPEL) && dm->dmBitsPerPel != 32)
        return DISP_CHANGE_BADMODE;
    if ((dm->dmFields & DM_DISPLAYFREQUENCY) && dm->dmDisplayFrequency > 1 && dm->dmDisplayFrequency != 60)
        return DISP_CHANGE_BADMODE;
    return DISP_CHANGE_SUCCESSFUL;
}

/* A Declare without a charset suffix finds the ANSI functions under their plain names. */
int EnumDisplaySettings(const char *device, int32_t modeNum, DEVMODE_VB *dm)
{
    return EnumDisplaySettingsA(device, modeNum, dm);
}

int32_t ChangeDisplaySettings(const DEVMODE_VB *dm, uint32_t flags)
{
    return ChangeDisplaySettingsA(dm, flags);
}

/* A plain user process lacks the shutdown privilege, so Windows refuses: FALSE. */
int ExitWindowsEx(uint32_t flags, uint32_t reason)
{
    (void)flags; (void)reason;
    return 0;
}

/* No window here handles the messages the program sends (a broadcast of WM_DISPLAYCHANGE). */
int64_t SendMessageA(void *hWnd, uint32_t msg, intptr_t wParam, intptr_t lParam)
{
    (void)hWnd; (void)msg; (void)wParam; (void)lParam;
    return 0;
}

int64_t SendMessage(void *hWnd, uint32_t msg, intptr_t wParam, intptr_t lParam)
{
    return SendMessageA(hWnd, msg, wParam, lParam);
}

/* The window is shown or hidden by Windows Forms itself; the animation is skipped. */
int AnimateWindow(void *hWnd, uint32_t time, uint32_t flags)
{
    (void)hWnd; (void)time; (void)flags;
    return 1;
}

/* The window manager keeps the window where it is. */
int SetWindowPos(void *hWnd, void *hWndInsertAfter, int32_t x, int32_t y, int32_t cx, int32_t cy, uint32_t flags)
{
    (void)hWnd; (void)hWndInsertAfter; (void)x; (void)y; (void)cx; (void)cy; (void)flags;
    return 1;
}

/* winmm ------------------------------------------------------------------------------------ */

#define MCIERR_DEVICE_NOT_INSTALLED 306

/* No wave device: no sound can be played, so FALSE. */
int PlaySoundA(const char *sound, void *hMod, uint32_t flags)
{
    (void)sound; (void)hMod; (void)flags;
    return 0;
}

/* winmm exports PlaySound as the ANSI function (for a Declare without a suffix); the wide one
 * answers the same. */
int PlaySound(const char *sound, void *hMod, uint32_t flags)
{
    return PlaySoundA(sound, hMod, flags);
}

int PlaySoundW(const uint16_t *sound, void *hMod, uint32_t flags)
{
    (void)sound; (void)hMod; (void)flags;
    return 0;
}

/* With no device installed, only closing succeeds; every other command names a device that
 * is not there. The return text, if asked for, is empty. */
uint32_t mciSendStringA(const char *command, char *returnString, uint32_t returnLength, void *hWndCallback)
{
    (void)hWndCallback;
    if (returnString != NULL && returnLength > 0)
        returnString[0] = '\0';
    if (command != NULL && strncasecmp(command, "close", 5) == 0)
        return 0;
    return MCIERR_DEVICE_NOT_INSTALLED;
}

uint32_t mciSendString(const char *command, char *returnString, uint32_t returnLength, void *hWndCallback)
{
    return mciSendStringA(command, returnString, returnLength, hWndCallback);
}
