/* Stand-in for Windows' user32.dll, which this Linux machine lacks: only FindWindow and
   BringWindowToTop, which MainForm calls to raise an open Help window. It is C because Mono's
   DllImport loads a native library (libuser32.so beside the program), and the windows to find are
   the X11 windows of any program on the display, which only Xlib reaches. */
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <string.h>

static Display *display(void)
{
    static Display *d;
    if (!d)
        d = XOpenDisplay(NULL);
    return d;
}

/* A window on show whose title (_NET_WM_NAME in UTF-8, else WM_NAME) is the given text. */
static int is_titled(Display *d, Window w, const char *title)
{
    XWindowAttributes attributes;
    XTextProperty name;
    char **list;
    int count, same = 0;
    if (!XGetWindowAttributes(d, w, &attributes) || attributes.map_state != IsViewable)
        return 0;
    if (XGetTextProperty(d, w, &name, XInternAtom(d, "_NET_WM_NAME", False)) || XGetWMName(d, w, &name)) {
        if (Xutf8TextPropertyToTextList(d, &name, &list, &count) >= Success && count > 0) {
            same = strcmp(list[0], title) == 0;
            XFreeStringList(list);
        }
        XFree(name.value);
    }
    return same;
}

static Window find(Display *d, Window w, const char *title)
{
    Window root, parent, *children, found = 0;
    unsigned int n, i;
    if (is_titled(d, w, title))
        return w;
    if (!XQueryTree(d, w, &root, &parent, &children, &n))
        return 0;
    for (i = 0; i < n && !found; i++)
        found = find(d, children[i], title);
    if (children)
        XFree(children);
    return found;
}

/* The class name is not looked at; returns 0 when no window has that title. */
void *FindWindow(const char *className, const char *windowName)
{
    Display *d = display();
    if (!d || !windowName)
        return 0;
    return (void *)find(d, DefaultRootWindow(d), windowName);
}

int BringWindowToTop(void *window)
{
    Display *d = display();
    if (!d || !window)
        return 0;
    XRaiseWindow(d, (Window)window);
    XFlush(d);
    return 1;
}
