/* Stand-in for the window calls of the phone's CoreDll.dll, built as libCoreDll.so, which Mono finds
 * beside the program. The windows are the top-level windows of the X display. */
#include <X11/Xlib.h>
#include <string.h>

static Display *display(void)
{
    static Display *d;
    if (!d)
        d = XOpenDisplay(NULL);
    return d;
}

/* The id of a top-level window whose name is windowName, else 0. Mono passes the names as bytes;
 * the class name is not looked at. */
int FindWindow(const char *className, const char *windowName)
{
    Display *d = display();
    Window root, parent, *children = NULL;
    unsigned int n, i;
    int found = 0;
    (void)className;
    if (!d || !windowName || !XQueryTree(d, DefaultRootWindow(d), &root, &parent, &children, &n))
        return 0;
    for (i = 0; i < n && !found; i++) {
        char *name;
        if (XFetchName(d, children[i], &name)) {
            if (strcmp(name, windowName) == 0)
                found = (int)children[i];
            XFree(name);
        }
    }
    if (children)
        XFree(children);
    return found;
}

/* Raises the window above its siblings and gives it the keyboard focus. */
int SetForegroundWindow(int hWnd)
{
    Display *d = display();
    XWindowAttributes attributes;
    if (!d || !XGetWindowAttributes(d, (Window)hWnd, &attributes))
        return 0;
    XRaiseWindow(d, (Window)hWnd);
    if (attributes.map_state == IsViewable)
        XSetInputFocus(d, (Window)hWnd, RevertToParent, CurrentTime);
    XSync(d, False);
    return 1;
}
