/*
 * Stand-in for the three user32 calls of Win32API (BS_BO_App_Main) on a machine with X11 instead
 * of Windows: a second copy of the program finds the first copy's main window by its title,
 * restores it and brings it to the front. Built as libuser32.so beside App_Main.exe, where Mono
 * finds it for "user32". A window handle is the X window's id.
 */
#include <string.h>
#include <X11/Xlib.h>
#include <X11/Xatom.h>
#include <X11/Xutil.h>

static Display *display(void)
{
    static Display *open;
    if (!open) open = XOpenDisplay(NULL);
    return open;
}

/* The window's title: _NET_WM_NAME (UTF-8) or else WM_NAME, compared with name. */
static int has_title(Display *d, Window w, const char *name)
{
    Atom type;
    int format, same = 0;
    unsigned long count, rest;
    unsigned char *value = NULL;
    char *plain = NULL;

    if (XGetWindowProperty(d, w, XInternAtom(d, "_NET_WM_NAME", False), 0, 1024, False,
                           XInternAtom(d, "UTF8_STRING", False), &type, &format, &count, &rest, &value) == Success && value) {
        same = strcmp((char *)value, name) == 0;
        XFree(value);
        if (same) return 1;
    }
    if (XFetchName(d, w, &plain) && plain) {
        same = strcmp(plain, name) == 0;
        XFree(plain);
    }
    return same;
}

static Window find(Display *d, Window parent, const char *name, int depth)
{
    Window root, up, *children = NULL, found = 0;
    unsigned int count, i;

    if (!XQueryTree(d, parent, &root, &up, &children, &count)) return 0;
    for (i = 0; i < count && !found; i++)
        if (has_title(d, children[i], name)) found = children[i];
    for (i = 0; i < count && !found && depth < 2; i++)
        found = find(d, children[i], name, depth + 1);
    if (children) XFree(children);
    return found;
}

/* The first window below the root (or one level lower, under a window manager's frame) whose title is windowName; 0 when there is none. */
int FindWindow(const char *className, const char *windowName)
{
    Display *d = display();
    (void)className;
    if (!d || !windowName) return 0;
    return (int)find(d, DefaultRootWindow(d), windowName, 0);
}

/* Any command other than hiding (0) maps the window and raises it, which restores a minimised one. */
int ShowWindow(int window, int command)
{
    Display *d = display();
    if (!d || !window) return 0;
    if (command == 0) XUnmapWindow(d, (Window)window);
    else XMapRaised(d, (Window)window);
    XFlush(d);
    return 1;
}

/* Raises the window, asks the window manager to activate it and gives it the input focus. */
int SetForegroundWindow(int window)
{
    Display *d = display();
    XEvent event;
    XWindowAttributes attributes;

    if (!d || !window || !XGetWindowAttributes(d, (Window)window, &attributes)) return 0;
    XRaiseWindow(d, (Window)window);
    memset(&event, 0, sizeof event);
    event.xclient.type = ClientMessage;
    event.xclient.window = (Window)window;
    event.xclient.message_type = XInternAtom(d, "_NET_ACTIVE_WINDOW", False);
    event.xclient.format = 32;
    event.xclient.data.l[0] = 2;
    XSendEvent(d, DefaultRootWindow(d), False, SubstructureRedirectMask | SubstructureNotifyMask, &event);
    if (attributes.map_state == IsViewable) XSetInputFocus(d, (Window)window, RevertToParent, CurrentTime);
    XFlush(d);
    return 1;
}
