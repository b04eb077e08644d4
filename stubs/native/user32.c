/* Stand-in for user32.dll under Mono: the window calls the agent desktop declares, answered plainly.
 * Mono's Windows Forms draws its own windows, so these calls change nothing on screen and report success. */
int SetForegroundWindow(void *hwnd) { return 1; }

/* Declare Auto SetWindowText (frmACDAgent) and SetWindowTextA (frmSplash); Mono may look up either spelling */
int SetWindowText(void *hwnd, const void *text) { return 1; }
int SetWindowTextA(void *hwnd, const char *text) { return 1; }
int SetWindowTextW(void *hwnd, const void *text) { return 1; }

/* Win32API.PostMessage (ModMain, frmACDAgent.22): the message is accepted and dropped */
int PostMessage(void *hwnd, unsigned int msg, long wparam, long lparam) { return 1; }
int PostMessageA(void *hwnd, unsigned int msg, long wparam, long lparam) { return 1; }
int PostMessageW(void *hwnd, unsigned int msg, long wparam, long lparam) { return 1; }

/* Win32API.ModifyStyle (frmACDAgent.22): window longs are kept per window and index, so GetWindowLong
 * gives back what SetWindowLong stored (0 before); SetWindowPos moves nothing */
#include <stdlib.h>
struct wlong { void *hwnd; int index; int value; struct wlong *next; };
static struct wlong *wlongs;
static struct wlong *find_wlong(void *hwnd, int index, int make)
{
    struct wlong *w;
    for (w = wlongs; w; w = w->next) if (w->hwnd == hwnd && w->index == index) return w;
    if (!make) return NULL;
    w = calloc(1, sizeof *w);
    w->hwnd = hwnd; w->index = index; w->next = wlongs; wlongs = w;
    return w;
}
int GetWindowLong(void *hwnd, int index) { struct wlong *w = find_wlong(hwnd, index, 0); return w ? w->value : 0; }
int SetWindowLong(void *hwnd, int index, int value)
{
    struct wlong *w = find_wlong(hwnd, index, 1);
    int old = w->value;
    w->value = value;
    return old;
}
int GetWindowLongA(void *hwnd, int index) { return GetWindowLong(hwnd, index); }
int SetWindowLongA(void *hwnd, int index, int value) { return SetWindowLong(hwnd, index, value); }
int SetWindowPos(void *hwnd, void *after, int x, int y, int cx, int cy, unsigned int flags) { return 1; }
