/*
 * Stand-in for the Windows shell32 library under Mono: only SHGetFileInfo, which
 * IconTools.GetDefaultIcon calls. The shell's file icons are not here, so every file gets a blank
 * icon, made through libgdiplus (already loaded by System.Drawing) so that Icon.FromHandle takes it.
 */
#include <dlfcn.h>
#include <stdint.h>
#include <stddef.h>

#define SHGFI_SMALLICON 0x1
#define PIXELFORMAT_32BPP_ARGB 0x26200A
#define GDIPLUS_NOT_INITIALIZED 18

typedef struct { void *hIcon; void *iIcon; uint32_t dwAttributes; /* names follow */ } SHFILEINFO;
typedef struct { uint32_t version; void *callback; int32_t suppressThread; int32_t suppressCodecs; } StartupInput;

typedef int (*CreateBitmapFn)(int, int, int, int, void *, void **);
typedef int (*CreateIconFn)(void *, void **);
typedef int (*StartupFn)(uintptr_t *, const StartupInput *, void *);

intptr_t SHGetFileInfo(const char *path, uint32_t attributes, SHFILEINFO *info, uint32_t size, uint32_t flags)
{
    void *gdip = dlopen("libgdiplus.so.0", RTLD_LAZY);
    if (gdip == NULL)
        return 0;
    CreateBitmapFn createBitmap = (CreateBitmapFn)dlsym(gdip, "GdipCreateBitmapFromScan0");
    CreateIconFn createIcon = (CreateIconFn)dlsym(gdip, "GdipCreateHICONFromBitmap");
    int side = (flags & SHGFI_SMALLICON) ? 16 : 32;
    void *bitmap = NULL;
    int status = createBitmap(side, side, 0, PIXELFORMAT_32BPP_ARGB, NULL, &bitmap);
    if (status == GDIPLUS_NOT_INITIALIZED) {
        StartupFn startup = (StartupFn)dlsym(gdip, "GdiplusStartup");
        StartupInput input = { 1, NULL, 0, 0 };
        uintptr_t token;
        startup(&token, &input, NULL);
        status = createBitmap(side, side, 0, PIXELFORMAT_32BPP_ARGB, NULL, &bitmap);
    }
    if (status != 0 || createIcon(bitmap, &info->hIcon) != 0)
        return 0;
    return 1;
}
