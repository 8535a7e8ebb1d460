/* Stand-in for the Windows gdi32.dll GetPixel that clsFormHelper calls: reads the pixel of an X11
 * window (a control's handle under Mono; GetWindowDC hands the handle on) from the display and
 * answers 0x00BBGGRR, or CLR_INVALID (-1) for a point outside the window. */
#include <X11/Xlib.h>
#include <X11/Xutil.h>

static int ignore(Display *d, XErrorEvent *e) { return 0; }

int GetPixel(int hdc, int x, int y) {
    Display *d = XOpenDisplay(NULL);
    XWindowAttributes wa;
    XImage *img;
    unsigned long p;
    int r = -1;
    if (!d) return -1;
    XSetErrorHandler(ignore);
    if (XGetWindowAttributes(d, (Window)hdc, &wa) && x >= 0 && y >= 0 && x < wa.width && y < wa.height
        && (img = XGetImage(d, (Window)hdc, x, y, 1, 1, AllPlanes, ZPixmap))) {
        p = XGetPixel(img, 0, 0);
        r = (int)(((p >> 16) & 0xFF) | (p & 0xFF00) | ((p & 0xFF) << 16));
        XDestroyImage(img);
    }
    XCloseDisplay(d);
    return r;
}
