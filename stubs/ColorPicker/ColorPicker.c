/*
 * Stand-in for the ColorPicker library, a Windows DLL that can't be had here. Mono loads it as
 * libColorPicker.so for LorvaFen's `Declare Function PickColor Lib "ColorPicker"`.
 *
 * PickColor grabs the X11 pointer and waits: a left click anywhere on the screen reads that
 * pixel's colour into red, green and blue and returns true; Escape or a right click cancels and
 * returns false.
 */
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <X11/cursorfont.h>
#include <X11/keysym.h>

int PickColor(unsigned char *red, unsigned char *green, unsigned char *blue)
{
    Display *display = XOpenDisplay(NULL);
    if (display == NULL)
        return 0;
    Window root = DefaultRootWindow(display);
    Cursor cursor = XCreateFontCursor(display, XC_crosshair);
    int picked = 0, done = 0;
    if (XGrabPointer(display, root, False, ButtonPressMask, GrabModeAsync, GrabModeAsync, None, cursor, CurrentTime) != GrabSuccess)
        done = 1;
    else
        XGrabKeyboard(display, root, False, GrabModeAsync, GrabModeAsync, CurrentTime);

    while (!done) {
        XEvent event;
        XNextEvent(display, &event);
        if (event.type == KeyPress && XLookupKeysym(&event.xkey, 0) == XK_Escape) {
            done = 1;
        } else if (event.type == ButtonPress && event.xbutton.button == Button3) {
            done = 1;
        } else if (event.type == ButtonPress && event.xbutton.button == Button1) {
            XImage *image = XGetImage(display, root, event.xbutton.x_root, event.xbutton.y_root, 1, 1, AllPlanes, ZPixmap);
            if (image != NULL) {
                XColor colour;
                colour.pixel = XGetPixel(image, 0, 0);
                XQueryColor(display, DefaultColormap(display, DefaultScreen(display)), &colour);
                *red = colour.red >> 8;
                *green = colour.green >> 8;
                *blue = colour.blue >> 8;
                XDestroyImage(image);
                picked = 1;
            }
            done = 1;
        }
    }

    XUngrabKeyboard(display, CurrentTime);
    XUngrabPointer(display, CurrentTime);
    XFreeCursor(display, cursor);
    XCloseDisplay(display);
    return picked;
}
