/*
 * Stand-in for the two user32.dll functions that Module1 calls, for running the program under
 * Mono on X: FindWindowA finds a shown X window by its title (_NET_WM_NAME, which Mono sets,
 * in UTF-8 as Mono passes the string), and PostMessageW delivers a WM_CHAR to a window as a key
 * press. Built as libuser32.so, which Mono finds for "user32" on LD_LIBRARY_PATH. Window handles
 * are X window ids.
 */
#include <stdlib.h>
#include <string.h>
#include <X11/Xlib.h>
#include <X11/XKBlib.h>

#define WM_CHAR 0x102

static Display *display(void)
{
    static Display *d;
    if (!d)
        d = XOpenDisplay(NULL);
    return d;
}

/* The first shown window at or below w whose title is caption, or 0. */
static Window find(Display *d, Window w, Atom name, Atom utf8, const char *caption)
{
    Atom type;
    int format;
    unsigned long count, after;
    unsigned char *title = NULL;
    XWindowAttributes attributes;
    Window root, parent, *kids, found = 0;
    unsigned int n, i;

    if (XGetWindowProperty(d, w, name, 0, 1024, False, utf8, &type, &format, &count, &after,
                           &title) == Success && title) {
        int same = strcmp((char *)title, caption) == 0;
        XFree(title);
        if (same && XGetWindowAttributes(d, w, &attributes) && attributes.map_state == IsViewable)
            return w;
    }
    if (XQueryTree(d, w, &root, &parent, &kids, &n)) {
        for (i = 0; i < n && !found; i++)
            found = find(d, kids[i], name, utf8, caption);
        if (kids)
            XFree(kids);
    }
    return found;
}

/* The class name is not looked at: the code passes none. */
long FindWindowA(const char *class_name, const char *caption)
{
    Display *d = display();
    (void)class_name;
    if (!d || !caption)
        return 0;
    return (long)find(d, DefaultRootWindow(d), XInternAtom(d, "_NET_WM_NAME", False),
                      XInternAtom(d, "UTF8_STRING", False), caption);
}

/* Sends a key press and release for the character of a WM_CHAR; other messages are not posted. */
long PostMessageW(long window, long message, long wparam, long lparam)
{
    Display *d = display();
    XKeyEvent key;
    KeySym sym = wparam < 0x100 ? (KeySym)wparam : (KeySym)(0x1000000 | wparam);
    KeyCode code;
    (void)lparam;
    if (!d || message != WM_CHAR || !(code = XKeysymToKeycode(d, sym)))
        return 0;
    memset(&key, 0, sizeof key);
    key.display = d;
    key.window = (Window)window;
    key.root = DefaultRootWindow(d);
    key.same_screen = True;
    key.keycode = code;
    key.state = XkbKeycodeToKeysym(d, code, 0, 0) == sym ? 0 : ShiftMask;
    key.type = KeyPress;
    XSendEvent(d, (Window)window, True, KeyPressMask, (XEvent *)&key);
    key.type = KeyRelease;
    XSendEvent(d, (Window)window, True, KeyReleaseMask, (XEvent *)&key);
    XFlush(d);
    return 1;
}
