/* Stand-in for the Windows user32 calls the programs make, built as libuser32.so (and
   libUser32.so). Windows' windows are not to be had here: a window is neither raised nor
   captured, and the size asked of a window is that of the whole screen of the X display. */
#include <dlfcn.h>
#include <stddef.h>
#include <stdint.h>

typedef struct { int32_t left, top, right, bottom; } rect;

int BringWindowToTop(int window) { return 1; }

int PrintWindow(intptr_t window, intptr_t hdc, int flags) { return 0; }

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
