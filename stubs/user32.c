/*
 * Stand-in for the five user32 calls that Module1.SetForm declares, for Mono on X11, where
 * user32 can't be had. Under Mono's X11 driver a window handle is an X window id, so the calls
 * act on X windows through Xlib. Build: gcc -shared -fPIC -o stubs/libuser32.so stubs/user32.c -lX11
 */
#include <X11/Xlib.h>

typedef struct { int left, top, right, bottom; } RECT;

#define SWP_SHOWWINDOW 0x40
#define MAX_LONGS 64

/* The values set through SetWindowLongA, per window and index. */
static struct { int hwnd, index, value; } longs[MAX_LONGS];
static int long_count;

static Display *display(void)
{
    static Display *d;
    if (!d)
        d = XOpenDisplay(NULL);
    return d;
}

int GetClientRect(int hwnd, RECT *rect)
{
    XWindowAttributes attributes;
    if (!display() || !XGetWindowAttributes(display(), (Window)hwnd, &attributes))
        return 0;
    rect->left = rect->top = 0;
    rect->right = attributes.width;
    rect->bottom = attributes.height;
    return 1;
}

static int find_long(int hwnd, int index)
{
    for (int i = 0; i < long_count; i++)
        if (longs[i].hwnd == hwnd && longs[i].index == index)
            return i;
    return -1;
}

int GetWindowLongA(int hwnd, int index)
{
    int i = find_long(hwnd, index);
    return i < 0 ? 0 : longs[i].value;
}

int SetWindowLongA(int hwnd, int index, int value)
{
    int i = find_long(hwnd, index), previous = 0;
    if (i < 0) {
        if (long_count == MAX_LONGS)
            return 0;
        i = long_count++;
        longs[i].hwnd = hwnd;
        longs[i].index = index;
    } else {
        previous = longs[i].value;
    }
    longs[i].value = value;
    return previous;
}

int SetParent(int child, int parent)
{
    Window root, previous, *children;
    unsigned int count;
    if (!display() || !XQueryTree(display(), (Window)child, &root, &previous, &children, &count))
        return 0;
    if (children)
        XFree(children);
    XReparentWindow(display(), (Window)child, (Window)parent, 0, 0);
    XFlush(display());
    return (int)previous;
}

int SetWindowPos(int hwnd, int insert_after, int x, int y, int cx, int cy, int flags)
{
    if (!display())
        return 0;
    XMoveResizeWindow(display(), (Window)hwnd, x, y, cx, cy);
    if (flags & SWP_SHOWWINDOW)
        XMapWindow(display(), (Window)hwnd);
    XFlush(display());
    return 1;
}
