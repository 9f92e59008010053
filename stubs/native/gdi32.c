/*
 * Stand-in for the Windows gdi32 library under Mono (BeldeRex.dll.config maps gdi32 here instead
 * of libgdiplus, which has no BitBlt). Only the function the code calls.
 */
#include <stdint.h>

/* Screenshot.TakeScreenshot of a screen area: the stand-in screen has nothing to copy, so the
   destination keeps what it holds; the call itself succeeds. */
int32_t BitBlt(int32_t dest, int32_t x, int32_t y, int32_t width, int32_t height, int32_t src,
               int32_t xSrc, int32_t ySrc, int32_t rop)
{
    return 1;
}
