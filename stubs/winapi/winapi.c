/*
 * Stand-in for the Windows DLLs user32 and gdi32, for strider under Mono on X11.
 * It holds only the functions that strider declares and calls when it picks the
 * transparent colour from the screen: GetDesktopWindow, GetWindowDC, ReleaseDC
 * (user32) and GetPixel (gdi32). The "window" and its "DC" are the X root window;
 * GetPixel reads the real pixel of the X screen and returns it as 0x00BBGGRR, or
 * -1 (CLR_INVALID) for a point off the screen.
 * src/App.config maps both DLL names to this library; src/strider.vbproj builds it.
 */
#include <stdint.h>
#include <X11/Xlib.h>
#include <X11/Xutil.h>

static Display *display;

static Display *open_display(void)
{
    if (!display)
        display = XOpenDisplay(NULL);
    return display;
}

void *GetDesktopWindow(void)
{
    Display *d = open_display();
    return d ? (void *)(uintptr_t)DefaultRootWindow(d) : NULL;
}

void *GetWindowDC(void *hwnd)
{
    return hwnd;
}

int ReleaseDC(void *hwnd, void *hdc)
{
    return hwnd && hwnd == hdc;
}

int GetPixel(void *hdc, int x, int y)
{
    Display *d = open_display();
    Window window = (Window)(uintptr_t)hdc;
    XWindowAttributes attributes;
    XImage *image;
    XColor color;

    if (!d || !window || !XGetWindowAttributes(d, window, &attributes))
        return -1;
    if (x < 0 || y < 0 || x >= attributes.width || y >= attributes.height)
        return -1;
    image = XGetImage(d, window, x, y, 1, 1, AllPlanes, ZPixmap);
    if (!image)
        return -1;
    color.pixel = XGetPixel(image, 0, 0);
    XDestroyImage(image);
    XQueryColor(d, attributes.colormap, &color);
    return (color.red >> 8) | ((color.green >> 8) << 8) | ((color.blue >> 8) << 16);
}
