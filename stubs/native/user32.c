/* Stand-in for the Windows user32 calls the programs make, built as libuser32.so (and
   libUser32.so). Windows' windows are not to be had here: a window is not raised, and the
   window asked for stands for the whole screen of the X display (its size, its image). */
#include <dlfcn.h>
#include <stddef.h>
#include <stdint.h>
#include <stdlib.h>

typedef struct { int32_t left, top, right, bottom; } rect;

int BringWindowToTop(int window) { return 1; }

/* Xlib is opened when first needed, so the library loads without a display. */
static int screen_rect(rect *r)
{
    static void *x11;
    void *(*open_display)(const char *);
    int (*default_screen)(void *), (*width)(void *, int), (*height)(void *, int);
    int (*close_display)(void *);
    void *display;
    r->left = r->top = r->right = r->bottom = 0;
    if (x11 == NULL && (x11 = dlopen("libX11.so.6", RTLD_LAZY)) == NULL) return 0;
    open_display = (void *(*)(const char *))dlsym(x11, "XOpenDisplay");
    default_screen = (int (*)(void *))dlsym(x11, "XDefaultScreen");
    width = (int (*)(void *, int))dlsym(x11, "XDisplayWidth");
    height = (int (*)(void *, int))dlsym(x11, "XDisplayHeight");
    close_display = (int (*)(void *))dlsym(x11, "XCloseDisplay");
    if (!open_display || !default_screen || !width || !height || !close_display) return 0;
    if ((display = open_display(NULL)) == NULL) return 0;
    r->right = width(display, default_screen(display));
    r->bottom = height(display, default_screen(display));
    close_display(display);
    return 1;
}

int GetClientRect(int window, rect *r) { return screen_rect(r); }

/* The leading fields of Xlib's XImage, which reads the pixels through XGetPixel. */
typedef struct { int width, height; } ximage;

/* Draws the screen's current image at 0,0 into the device context. libgdiplus hands out a
   Graphics as its own device context (GetHdc), so the image is drawn with libgdiplus' calls; the
   Graphics refuses drawing while its context is out, so the context is given back meanwhile. */
int PrintWindow(intptr_t window, intptr_t hdc, int flags)
{
    static void *x11, *gdip;
    void *(*open_display)(const char *);
    int (*default_screen)(void *), (*close_display)(void *), (*destroy_image)(ximage *);
    unsigned long (*root_window)(void *, int), (*get_pixel)(ximage *, int, int);
    ximage *(*get_image)(void *, unsigned long, int, int, unsigned, unsigned, unsigned long, int);
    int (*from_scan0)(int, int, int, int, uint8_t *, void **), (*draw)(intptr_t, void *, int, int);
    int (*dispose)(void *), (*get_dc)(intptr_t, intptr_t *), (*release_dc)(intptr_t, intptr_t);
    void *display, *bitmap;
    rect r;
    ximage *image;
    uint32_t *pixels;
    int x, y, done = 0;
    if (x11 == NULL && (x11 = dlopen("libX11.so.6", RTLD_LAZY)) == NULL) return 0;
    if (gdip == NULL && (gdip = dlopen("libgdiplus.so.0", RTLD_LAZY)) == NULL) return 0;
    open_display = (void *(*)(const char *))dlsym(x11, "XOpenDisplay");
    default_screen = (int (*)(void *))dlsym(x11, "XDefaultScreen");
    close_display = (int (*)(void *))dlsym(x11, "XCloseDisplay");
    root_window = (unsigned long (*)(void *, int))dlsym(x11, "XRootWindow");
    get_image = (ximage *(*)(void *, unsigned long, int, int, unsigned, unsigned, unsigned long, int))dlsym(x11, "XGetImage");
    get_pixel = (unsigned long (*)(ximage *, int, int))dlsym(x11, "XGetPixel");
    destroy_image = (int (*)(ximage *))dlsym(x11, "XDestroyImage");
    from_scan0 = (int (*)(int, int, int, int, uint8_t *, void **))dlsym(gdip, "GdipCreateBitmapFromScan0");
    draw = (int (*)(intptr_t, void *, int, int))dlsym(gdip, "GdipDrawImageI");
    dispose = (int (*)(void *))dlsym(gdip, "GdipDisposeImage");
    get_dc = (int (*)(intptr_t, intptr_t *))dlsym(gdip, "GdipGetDC");
    release_dc = (int (*)(intptr_t, intptr_t))dlsym(gdip, "GdipReleaseDC");
    if (!open_display || !default_screen || !close_display || !root_window || !get_image || !get_pixel
        || !destroy_image || !from_scan0 || !draw || !dispose || !get_dc || !release_dc) return 0;
    if ((display = open_display(NULL)) == NULL) return 0;
    screen_rect(&r);
    /* ZPixmap (2), all planes */
    image = get_image(display, root_window(display, default_screen(display)), 0, 0, r.right, r.bottom, ~0UL, 2);
    if (image != NULL && (pixels = malloc((size_t)image->width * image->height * 4)) != NULL) {
        /* a 24-bit true-colour pixel is 0xRRGGBB: made opaque, it is GDI+'s 32bpp ARGB */
        for (y = 0; y < image->height; y++)
            for (x = 0; x < image->width; x++)
                pixels[(size_t)y * image->width + x] = 0xff000000u | (uint32_t)get_pixel(image, x, y);
        if (from_scan0(image->width, image->height, image->width * 4, 0x26200A /* 32bpp ARGB */, (uint8_t *)pixels, &bitmap) == 0) {
            release_dc(hdc, hdc);
            done = draw(hdc, bitmap, 0, 0) == 0;
            get_dc(hdc, &hdc);
            dispose(bitmap);
        }
        free(pixels);
    }
    if (image != NULL) destroy_image(image);
    close_display(display);
    return done;
}
