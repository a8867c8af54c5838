/*
 * Stand-in for user32.dll: the few window and keyboard calls that the program declares, done over
 * Xlib on the X display named by DISPLAY. Built as libuser32.so and placed beside the program,
 * where Mono looks for Lib "user32" first. The display has no window manager, so the top-level
 * windows are the root window's children, and minimizing a window unmaps it.
 */
#include <string.h>
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <X11/keysym.h>

typedef int (*WNDENUMPROC)(int hwnd, int lParam);

static Display *display(void)
{
    static Display *dpy;
    if (!dpy) {
        XInitThreads();
        dpy = XOpenDisplay(NULL);
    }
    return dpy;
}

/* The window's WM_NAME, or NULL; free it with XFree. */
static char *window_name(Display *dpy, Window w)
{
    XTextProperty prop;
    char *name = NULL;
    if (XGetWMName(dpy, w, &prop) && prop.value) {
        name = (char *)prop.value;
    }
    return name;
}

/* The top-level windows (the root window's children), or NULL; free them with XFree. */
static Window *top_windows(Display *dpy, unsigned int *count)
{
    Window root, parent, *children = NULL;
    *count = 0;
    if (dpy && !XQueryTree(dpy, DefaultRootWindow(dpy), &root, &parent, &children, count)) {
        children = NULL;
        *count = 0;
    }
    return children;
}

int EnumWindows(WNDENUMPROC callback, int lParam)
{
    unsigned int count, i;
    Window *children = top_windows(display(), &count);
    for (i = 0; i < count; i++) {
        if (!callback((int)children[i], lParam)) {
            break;
        }
    }
    if (!children) {
        return 0;
    }
    XFree(children);
    return 1;
}

int GetWindowTextA(int hwnd, char *buffer, int size)
{
    Display *dpy = display();
    char *name;
    int length = 0;
    if (!dpy || !buffer || size <= 0) {
        return 0;
    }
    buffer[0] = '\0';
    name = window_name(dpy, (Window)hwnd);
    if (name) {
        length = (int)strlen(name);
        if (length > size - 1) {
            length = size - 1;
        }
        memcpy(buffer, name, length);
        buffer[length] = '\0';
        XFree(name);
    }
    return length;
}

int FindWindowA(const char *className, const char *windowName)
{
    Display *dpy = display();
    Window *children, found = 0;
    unsigned int count, i;
    if (!windowName || !(children = top_windows(dpy, &count))) {
        return 0;
    }
    for (i = 0; i < count && !found; i++) {
        char *name = window_name(dpy, children[i]);
        if (name && strcmp(name, windowName) == 0) {
            XClassHint hint;
            if (!className) {
                found = children[i];
            } else if (XGetClassHint(dpy, children[i], &hint)) {
                if (strcmp(hint.res_class, className) == 0) {
                    found = children[i];
                }
                XFree(hint.res_name);
                XFree(hint.res_class);
            }
        }
        if (name) {
            XFree(name);
        }
    }
    XFree(children);
    return (int)found;
}

int ShowWindow(int hwnd, int cmd)
{
    Display *dpy = display();
    XWindowAttributes attributes;
    int visible;
    if (!dpy || hwnd == 0 || !XGetWindowAttributes(dpy, (Window)hwnd, &attributes)) {
        return 0;
    }
    visible = attributes.map_state == IsViewable;
    switch (cmd) {
    case 0: /* SW_HIDE */
    case 2: /* SW_SHOWMINIMIZED */
    case 6: /* SW_MINIMIZE */
    case 7: /* SW_SHOWMINNOACTIVE */
        XUnmapWindow(dpy, (Window)hwnd);
        break;
    case 3: /* SW_MAXIMIZE */
        XMapRaised(dpy, (Window)hwnd);
        XMoveResizeWindow(dpy, (Window)hwnd, 0, 0, DisplayWidth(dpy, DefaultScreen(dpy)), DisplayHeight(dpy, DefaultScreen(dpy)));
        break;
    default:
        XMapRaised(dpy, (Window)hwnd);
        break;
    }
    XSync(dpy, False);
    return visible;
}

short GetAsyncKeyState(int vk)
{
    Display *dpy = display();
    KeySym keysyms[2] = {NoSymbol, NoSymbol};
    char keys[32];
    int i;
    if (vk == 0x10) {
        keysyms[0] = XK_Shift_L;
        keysyms[1] = XK_Shift_R;
    } else if (vk == 0x11) {
        keysyms[0] = XK_Control_L;
        keysyms[1] = XK_Control_R;
    } else if (vk >= 'A' && vk <= 'Z') {
        keysyms[0] = XK_a + (vk - 'A');
    }
    if (!dpy || keysyms[0] == NoSymbol) {
        return 0;
    }
    XQueryKeymap(dpy, keys);
    for (i = 0; i < 2; i++) {
        KeyCode code = keysyms[i] == NoSymbol ? 0 : XKeysymToKeycode(dpy, keysyms[i]);
        if (code && (keys[code / 8] & (1 << (code % 8)))) {
            return (short)0x8000;
        }
    }
    return 0;
}
