/* Stands in for the Windows API entry points (user32, gdi32, kernel32, shell32) that the
 * program declares, for Mono on Linux: the program's .exe.config maps those DLL names here.
 * Plain behaviour: hot keys and window messages are registered, scroll positions are kept per
 * window and bar, CopyFileA copies, screen capture leaves the picture blank, SendInput's mouse
 * input goes to the X server, and calls that would drive other windows report success without
 * effect. */
#include <stdint.h>
#include <stdio.h>
#include <string.h>
#include <strings.h>
#include <stdlib.h>
#include <fcntl.h>
#include <unistd.h>
#include <dlfcn.h>

#define MAX 256
typedef struct { int32_t left, top, right, bottom; } RECT;

static struct { void *hwnd; int id, mod, vk; } hotkeys[MAX];
static int nhotkeys;
static char *messages[MAX];
static int nmessages;
static struct { void *hwnd; int bar, pos; } scrolls[MAX];
static int nscrolls;
static void *foreground;

/* user32: hot keys. A key combination belongs to one (window, id) at a time. */
int RegisterHotKey(void *hwnd, int id, int mod, int vk)
{
    int i;
    for (i = 0; i < nhotkeys; i++)
        if (hotkeys[i].mod == mod && hotkeys[i].vk == vk && !(hotkeys[i].hwnd == hwnd && hotkeys[i].id == id))
            return 0;
    for (i = 0; i < nhotkeys && !(hotkeys[i].hwnd == hwnd && hotkeys[i].id == id); i++)
        ;
    if (i == MAX)
        return 0;
    if (i == nhotkeys)
        nhotkeys++;
    hotkeys[i].hwnd = hwnd; hotkeys[i].id = id; hotkeys[i].mod = mod; hotkeys[i].vk = vk;
    return 1;
}

int UnregisterHotKey(void *hwnd, int id)
{
    int i;
    for (i = 0; i < nhotkeys; i++)
        if (hotkeys[i].hwnd == hwnd && hotkeys[i].id == id) {
            hotkeys[i] = hotkeys[--nhotkeys];
            return 1;
        }
    return 0;
}

/* user32: one id from 0xC000 up per message name, names compared without case. */
unsigned RegisterWindowMessage(const char *name)
{
    int i;
    if (name == NULL || *name == 0)
        return 0;
    for (i = 0; i < nmessages; i++)
        if (strcasecmp(messages[i], name) == 0)
            return 0xC000 + i;
    if (nmessages == MAX)
        return 0;
    messages[nmessages] = strdup(name);
    return 0xC000 + nmessages++;
}

/* user32/gdi32: device contexts exist only by name; BitBlt copies nothing. */
void *GetDC(void *hwnd) { return (void *)1; }
void *GetWindowDC(void *hwnd) { return (void *)1; }
void *ReleaseDC(void *hwnd, void *hdc) { return (void *)1; }
int BitBlt(void *dst, int x, int y, int w, int h, void *src, int xs, int ys, int rop) { return 1; }

/* user32: windows. Only the foreground handle that was set is known; no window has a known
 * rectangle or can be found. */
void *GetForegroundWindow(void) { return foreground; }
int SetForegroundWindow(void *hwnd) { foreground = hwnd; return 1; }
int ShowWindow(int hwnd, int cmd) { return 0; }
void *FindWindowEx(int64_t parent, int64_t after, const char *cls, const char *name) { return NULL; }

int GetWindowRect(void *hwnd, RECT *rect)
{
    memset(rect, 0, sizeof *rect);
    return 0;
}

/* user32: mouse input (absolute moves, left button) goes to the X server through its XTEST
 * extension, as the pointer's own input; without libXtst or a display it is dropped. X drops a
 * press of a button already down, so a held left button is let go first: the window then sees the
 * press. */
typedef struct { int32_t type; struct { int32_t dx, dy, data, flags, time; void *extra; } mi; } INPUT;

int SendInput(int n, INPUT *in, int size)
{
    static void *dpy;
    static int (*width)(void *, int), (*height)(void *, int), (*flush)(void *);
    static int (*motion)(void *, int, int, int, unsigned long), (*button)(void *, unsigned, int, unsigned long);
    int i;
    if (dpy == NULL) {
        void *x11 = dlopen("libX11.so.6", RTLD_LAZY), *xtst = dlopen("libXtst.so.6", RTLD_LAZY);
        void *(*open_display)(const char *) = x11 ? dlsym(x11, "XOpenDisplay") : NULL;
        if (xtst == NULL || open_display == NULL || (dpy = open_display(NULL)) == NULL)
            return 0;
        width = dlsym(x11, "XDisplayWidth"); height = dlsym(x11, "XDisplayHeight"); flush = dlsym(x11, "XFlush");
        motion = dlsym(xtst, "XTestFakeMotionEvent"); button = dlsym(xtst, "XTestFakeButtonEvent");
    }
    for (i = 0; i < n && !(in[i].mi.flags & 2); i++)
        ;
    if (i < n)
        button(dpy, 1, 0, 0);
    for (i = 0; i < n; i++) {
        if ((in[i].mi.flags & 0x8001) == 0x8001)
            motion(dpy, -1, (in[i].mi.dx * (width(dpy, 0) - 1) + 32767) / 65535, (in[i].mi.dy * (height(dpy, 0) - 1) + 32767) / 65535, 0);
        if (in[i].mi.flags & 2)
            button(dpy, 1, 1, 0);
        if (in[i].mi.flags & 4)
            button(dpy, 1, 0, 0);
    }
    flush(dpy);
    return n;
}

/* user32: messages are accepted; there is no other window to receive them. */
int PostMessageA(void *hwnd, int msg, int wparam, int lparam) { return 1; }
int SendMessage(void *hwnd, int msg, int wparam, int lparam) { return 0; }

/* user32: scroll positions per window and bar; SetScrollPos returns the previous one. */
static int scroll_slot(void *hwnd, int bar)
{
    int i;
    for (i = 0; i < nscrolls; i++)
        if (scrolls[i].hwnd == hwnd && scrolls[i].bar == bar)
            return i;
    if (nscrolls == MAX)
        return -1;
    scrolls[nscrolls].hwnd = hwnd; scrolls[nscrolls].bar = bar; scrolls[nscrolls].pos = 0;
    return nscrolls++;
}

int GetScrollPos(void *hwnd, int bar)
{
    int i = scroll_slot(hwnd, bar);
    return i < 0 ? 0 : scrolls[i].pos;
}

int SetScrollPos(void *hwnd, int bar, int pos, int redraw)
{
    int i = scroll_slot(hwnd, bar), old;
    if (i < 0)
        return 0;
    old = scrolls[i].pos;
    scrolls[i].pos = pos;
    return old;
}

/* kernel32: copies a file; backslashes in the paths are separators. */
static char *unix_path(const char *path)
{
    char *p = strdup(path), *c;
    for (c = p; *c; c++)
        if (*c == '\\')
            *c = '/';
    return p;
}

int CopyFileA(const char *from, const char *to, int failIfExists)
{
    char buf[65536], *src = unix_path(from), *dst = unix_path(to);
    int in = open(src, O_RDONLY), out = -1, ok = 0;
    ssize_t n;
    if (in >= 0)
        out = open(dst, O_WRONLY | O_CREAT | O_TRUNC | (failIfExists ? O_EXCL : 0), 0644);
    if (out >= 0) {
        ok = 1;
        while (ok && (n = read(in, buf, sizeof buf)) != 0)
            ok = n > 0 && write(out, buf, n) == n;
        ok = close(out) == 0 && ok;
    }
    if (in >= 0)
        close(in);
    free(src);
    free(dst);
    return ok;
}

/* shell32: reports success (a value above 32); nothing is opened. */
int ShellExecuteA(int hwnd, const char *op, const char *file, const char *params, const char *dir, int show) { return 42; }
