/* Stand-in for the Windows gdi32 calls the programs make, built as libgdi32.so (Common.dll maps
   gdi32 here). Under Mono a Graphics' device context is its libgdiplus graphics, so GetDeviceCaps
   reads the resolution and the drawing area from libgdiplus. The context is held by the caller
   (Graphics.GetHdc), which libgdiplus refuses to query, so it is released for the query and
   taken again. */
#include <dlfcn.h>
#include <stddef.h>
#include <stdint.h>

#define HORZSIZE 4
#define VERTSIZE 6
#define HORZRES 8
#define VERTRES 10
#define LOGPIXELSX 88
#define LOGPIXELSY 90
#define PHYSICALWIDTH 110
#define PHYSICALHEIGHT 111
#define PHYSICALOFFSETX 112
#define PHYSICALOFFSETY 113

typedef struct { float x, y, width, height; } rect_f;

int32_t GetDeviceCaps(void *hdc, int32_t index)
{
    void *gdiplus, *again;
    int (*release_dc)(void *, void *), (*get_dc)(void *, void **);
    int (*dpi_x)(void *, float *), (*dpi_y)(void *, float *), (*bounds)(void *, rect_f *);
    float dx = 0, dy = 0;
    rect_f area = { 0, 0, 0, 0 };
    int released;
    /* libgdiplus is already loaded when a Graphics exists; it is not loaded for this */
    if (hdc == NULL || (gdiplus = dlopen("libgdiplus.so.0", RTLD_LAZY | RTLD_NOLOAD)) == NULL)
        return 0;
    release_dc = (int (*)(void *, void *))dlsym(gdiplus, "GdipReleaseDC");
    get_dc = (int (*)(void *, void **))dlsym(gdiplus, "GdipGetDC");
    dpi_x = (int (*)(void *, float *))dlsym(gdiplus, "GdipGetDpiX");
    dpi_y = (int (*)(void *, float *))dlsym(gdiplus, "GdipGetDpiY");
    bounds = (int (*)(void *, rect_f *))dlsym(gdiplus, "GdipGetVisibleClipBounds");
    dlclose(gdiplus);
    if (!release_dc || !get_dc || !dpi_x || !dpi_y || !bounds) return 0;
    released = release_dc(hdc, hdc) == 0;
    dpi_x(hdc, &dx);
    dpi_y(hdc, &dy);
    bounds(hdc, &area); /* in device pixels */
    if (released) get_dc(hdc, &again);
    switch (index) {
    case HORZRES: case PHYSICALWIDTH: return (int32_t)(area.width + 0.5f);
    case VERTRES: case PHYSICALHEIGHT: return (int32_t)(area.height + 0.5f);
    case HORZSIZE: return dx > 0 ? (int32_t)(area.width * 25.4f / dx + 0.5f) : 0;
    case VERTSIZE: return dy > 0 ? (int32_t)(area.height * 25.4f / dy + 0.5f) : 0;
    case LOGPIXELSX: return (int32_t)(dx + 0.5f);
    case LOGPIXELSY: return (int32_t)(dy + 0.5f);
    case PHYSICALOFFSETX: case PHYSICALOFFSETY: return 0; /* no unprintable margin is known */
    default: return 0;
    }
}
