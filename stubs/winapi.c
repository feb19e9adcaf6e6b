/* Stand-in for the Windows DLLs that EvneLor calls through P/Invoke (shell32, user32, wininet,
 * winmm). Not part of the Visual Basic program: Mono loads native libraries only, so this one file
 * is built into libshell32.so, libuser32.so, libwininet.so and libwinmm.so beside EvneLor.exe.
 * It stands in for the Windows shell on a desktop with no other app bars, for the window manager's
 * window longs, for the connection state (always connected) and for the sound device (PlaySound
 * writes the file name to standard error). */
#include <stdio.h>

typedef struct { int left, top, right, bottom; } RECT;
typedef struct { int cbSize, hWnd, uCallbackMessage, uEdge; RECT rc; int lParam; } APPBARDATA;

#define MAX_ENTRIES 64
static int bars[MAX_ENTRIES], bar_count;
static struct { void *hwnd; int index, value; } longs[MAX_ENTRIES];
static int long_count;

static int find_bar(int hwnd)
{
    for (int i = 0; i < bar_count; i++)
        if (bars[i] == hwnd) return i;
    return -1;
}

/* ABM_NEW registers the bar (FALSE when it already is), ABM_REMOVE removes it, ABM_QUERYPOS and
 * ABM_SETPOS leave the rectangle as given, since no other app bar takes room. */
int SHAppBarMessage(int msg, APPBARDATA *data)
{
    int i = find_bar(data->hWnd);
    switch (msg) {
    case 0:
        if (i >= 0 || bar_count == MAX_ENTRIES) return 0;
        bars[bar_count++] = data->hWnd;
        return 1;
    case 1:
        if (i < 0) return 0;
        bars[i] = bars[--bar_count];
        return 1;
    default:
        return i >= 0;
    }
}

int GetWindowLong(void *hwnd, int index)
{
    for (int i = 0; i < long_count; i++)
        if (longs[i].hwnd == hwnd && longs[i].index == index) return longs[i].value;
    return 0;
}

/* Returns the previous value, as Windows does. */
int SetWindowLong(void *hwnd, int index, int value)
{
    int previous;
    for (int i = 0; i < long_count; i++)
        if (longs[i].hwnd == hwnd && longs[i].index == index) {
            previous = longs[i].value;
            longs[i].value = value;
            return previous;
        }
    if (long_count == MAX_ENTRIES) return 0;
    longs[long_count].hwnd = hwnd;
    longs[long_count].index = index;
    longs[long_count++].value = value;
    return 0;
}

/* A top-level window has no previous parent; a window shown was visible before. */
int SetParent(void *child, void *parent) { return 0; }
int ShowWindow(void *hwnd, int cmd) { return 1; }

/* 2 is INTERNET_CONNECTION_LAN. */
int InternetGetConnectedState(int *flags, int reserved)
{
    *flags = 2;
    return 1;
}

int PlaySound(const char *name, int module, int flags)
{
    fprintf(stderr, "PlaySound: %s\n", name ? name : "");
    fflush(stderr);
    return 1;
}
