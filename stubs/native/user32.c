/*
 * Stand-in for the Windows user32 library under Mono. These machines have no Windows desktop and
 * no Messenger, so this is a plain stand-in that lets the project's code run: only the functions
 * the code calls, with the types of its declarations.
 */
#include <dlfcn.h>
#include <stddef.h>
#include <stdint.h>

/* MSNMuziekInfo looks for Messenger windows: there are none here. */
int32_t FindWindowExA(int32_t parent, int32_t after, const char *className, const char *windowName)
{
    return 0;
}

/* MSNMuziekInfo and MoveObject.MoveForm: no window takes the message. */
int32_t SendMessageA(int32_t hwnd, int32_t msg, int32_t wParam, intptr_t lParam)
{
    return 0;
}

/* MoveObject.MoveForm: nothing holds the mouse capture; releasing it succeeds. */
int32_t ReleaseCapture(void)
{
    return 1;
}

/* Screenshot: the stand-in screen has no device context. */
int32_t GetDC(int32_t hwnd)
{
    return 0;
}

/* Screenshot: the stand-in screen's device context needs no release. */
int32_t ReleaseDC(int32_t hwnd, int32_t hdc)
{
    return 1;
}

/* IconTools: an HICON here is a libgdiplus bitmap (see shell32.c), which is disposed. */
int32_t DestroyIcon(void *icon)
{
    void *gdip = dlopen("libgdiplus.so.0", RTLD_LAZY);
    if (gdip == NULL)
        return 0;
    int (*disposeImage)(void *) = (int (*)(void *))dlsym(gdip, "GdipDisposeImage");
    return disposeImage(icon) == 0;
}

/* BackgroundImage: the stand-in desktop accepts the wallpaper file and reports success. */
int32_t SystemParametersInfoA(int32_t action, int32_t param, const char *value, int32_t winIni)
{
    return 1;
}
