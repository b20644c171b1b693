/* Stand-in for the two user32.dll functions that Form1 calls, for Linux with X11: Mono loads it as
 * libuser32.so. A window handle is the X window id of a top-level window on the program's display. */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <X11/Xatom.h>

static Display *display;

static int ignore_error(Display *d, XErrorEvent *e) { (void)d; (void)e; return 0; }

/* Windows vanish while they are looked at: their errors are passed over, Mono's handler kept. */
static XErrorHandler begin(void)
{
    if (!display)
        display = XOpenDisplay(NULL);
    return XSetErrorHandler(ignore_error);
}

static void end(XErrorHandler previous)
{
    if (display)
        XSync(display, False);
    XSetErrorHandler(previous);
}

static int matches(Window w, const char *class_name, const char *title)
{
    XClassHint hint = {0};
    int found = 0;
    if (XGetClassHint(display, w, &hint)) {
        found = class_name == NULL || strcmp(hint.res_class, class_name) == 0;
        XFree(hint.res_name);
        XFree(hint.res_class);
    }
    if (found && title) {
        char *name = NULL;
        found = XFetchName(display, w, &name) && strcmp(name, title) == 0;
        if (name)
            XFree(name);
    }
    return found;
}

/* Looks at the children of w, and under a window manager at the children of its frames too. */
static Window search(Window w, const char *class_name, const char *title, int depth)
{
    Window root, parent, *children = NULL, found = 0;
    unsigned int count = 0;
    if (!XQueryTree(display, w, &root, &parent, &children, &count))
        return 0;
    for (unsigned int i = 0; i < count && !found; i++)
        if (matches(children[i], class_name, title))
            found = children[i];
    for (unsigned int i = 0; i < count && !found && depth > 0; i++)
        found = search(children[i], class_name, title, depth - 1);
    if (children)
        XFree(children);
    return found;
}

/* The first top-level window whose WM_CLASS class is class_name (and whose name is title, when
 * one is given), else 0. */
intptr_t FindWindow(const char *class_name, const char *title)
{
    XErrorHandler previous = begin();
    Window found = 0;
    if (display)
        found = search(DefaultRootWindow(display), class_name, title, 1);
    end(previous);
    return (intptr_t)found;
}

/* Stores the window's _NET_WM_PID and gives it back, or 0 when the window has none. */
int GetWindowThreadProcessId(intptr_t hwnd, int *process_id)
{
    XErrorHandler previous = begin();
    Atom type;
    int format, pid = 0;
    unsigned long items, after;
    unsigned char *data = NULL;
    if (display && XGetWindowProperty(display, (Window)hwnd, XInternAtom(display, "_NET_WM_PID", False), 0, 1,
                                      False, XA_CARDINAL, &type, &format, &items, &after, &data) == Success) {
        if (data && items == 1)
            pid = (int)*(unsigned long *)data;
        if (data)
            XFree(data);
    }
    end(previous);
    if (process_id)
        *process_id = pid;
    return pid;
}
