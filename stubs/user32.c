/* Stand-in for user32.dll on Linux: GetAsyncKeyState alone, for the mouse buttons that the
 * programs poll during a slide drag (Keys.RButton) and a held slide (Keys.MButton). It answers
 * from the real X pointer on DISPLAY: the high bit is set while the button is held. */
#include <X11/Xlib.h>

#define VK_LBUTTON 1
#define VK_RBUTTON 2
#define VK_MBUTTON 4

int GetAsyncKeyState(int key)
{
    static Display *display;
    Window root, child;
    int rootx, rooty, x, y;
    unsigned int mask, wanted;

    switch (key) {
    case VK_LBUTTON: wanted = Button1Mask; break;
    case VK_MBUTTON: wanted = Button2Mask; break;
    case VK_RBUTTON: wanted = Button3Mask; break;
    default: return 0;
    }
    if (!display && !(display = XOpenDisplay(NULL)))
        return 0;
    if (!XQueryPointer(display, DefaultRootWindow(display), &root, &child, &rootx, &rooty, &x, &y, &mask))
        return 0;
    return (mask & wanted) ? 0x8000 : 0;
}
