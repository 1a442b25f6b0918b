/* STAND-IN for the Windows DLL calls of the program (user32, winmm, kernel32), for running under
 * Mono on Linux. AS2012.exe.config maps user32/winmm/kernel32 here (dllmap).
 *  - user32: the IPC server of ASE_WMIPC. Windows live in this process only: CreateWindowExA makes
 *    a handle with its title, SetWindowLongA(GWL_WNDPROC) installs the program's window procedure,
 *    SendMessageA/PostMessageA call that procedure directly (WM_COPYDATA requests and answers work
 *    between windows of this process), FindWindowA finds a window by title, CallWindowProcA with the
 *    original (static) procedure does the default: nothing. RegisterWindowMessageA gives one id per
 *    name, from 0xC000 up, as Windows does.
 *  - winmm PlaySound: plays nothing; logs the file it was asked to play to $AS2012_STANDIN_LOG.
 *  - kernel32 SetErrorMode/GetErrorMode: keep the mode.
 * Build: gcc -shared -fPIC -o libAS2012Win32StandIn.so win32_standin.c (done by AS2012.vbproj). */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

#define EXPORT __attribute__((visibility("default")))
#define GWL_WNDPROC (-4)
#define MAX_WINDOWS 64
#define MAX_MESSAGES 64
#define DEFAULT_PROC ((intptr_t)1) /* the "original" procedure of a new STATIC window */

typedef int32_t (*wndproc_t)(intptr_t hwnd, int32_t msg, intptr_t wparam, intptr_t lparam);

struct window { intptr_t handle; char title[128]; char cls[64]; intptr_t proc; };
static struct window windows[MAX_WINDOWS];
static int window_count = 0;
static char messages[MAX_MESSAGES][128];
static int message_count = 0;
static int32_t error_mode = 0;

static void log_line(const char *what, const char *arg)
{
    const char *path = getenv("AS2012_STANDIN_LOG");
    if (!path || !*path) return;
    FILE *f = fopen(path, "a");
    if (!f) return;
    fprintf(f, "%s %s\n", what, arg ? arg : "");
    fclose(f);
}

static struct window *find_handle(intptr_t h)
{
    for (int i = 0; i < window_count; i++) if (windows[i].handle == h) return &windows[i];
    return NULL;
}

EXPORT int32_t RegisterWindowMessageA(const char *name)
{
    if (!name) return 0;
    for (int i = 0; i < message_count; i++) if (strcasecmp(messages[i], name) == 0) return 0xC000 + i;
    if (message_count >= MAX_MESSAGES) return 0;
    strncpy(messages[message_count], name, sizeof messages[0] - 1);
    return 0xC000 + message_count++;
}

EXPORT intptr_t CreateWindowExA(int32_t exStyle, const char *cls, const char *title, int32_t style,
                                int32_t x, int32_t y, int32_t w, int32_t h, int32_t parent, int32_t menu,
                                intptr_t instance, void *param)
{
    if (window_count >= MAX_WINDOWS) return 0;
    struct window *win = &windows[window_count];
    win->handle = 0x1000 + window_count;
    strncpy(win->title, title ? title : "", sizeof win->title - 1);
    strncpy(win->cls, cls ? cls : "", sizeof win->cls - 1);
    win->proc = DEFAULT_PROC;
    window_count++;
    log_line("CreateWindowEx", win->title);
    return win->handle;
}

EXPORT intptr_t SetWindowLongA(intptr_t hwnd, int32_t index, intptr_t value)
{
    struct window *win = find_handle(hwnd);
    if (!win || index != GWL_WNDPROC) return 0;
    intptr_t old = win->proc;
    win->proc = value;
    return old;
}

static int32_t call_proc(intptr_t proc, intptr_t hwnd, int32_t msg, intptr_t wparam, intptr_t lparam)
{
    if (proc == 0 || proc == DEFAULT_PROC) return 0;
    return ((wndproc_t)proc)(hwnd, msg, wparam, lparam);
}

EXPORT int32_t CallWindowProcA(int32_t prev, intptr_t hwnd, int32_t msg, intptr_t wparam, intptr_t lparam)
{
    return call_proc((intptr_t)prev, hwnd, msg, wparam, lparam);
}

EXPORT int32_t SendMessageA(intptr_t hwnd, int32_t msg, intptr_t wparam, intptr_t lparam)
{
    struct window *win = find_handle(hwnd);
    if (!win) return 0;
    return call_proc(win->proc, hwnd, msg, wparam, lparam);
}

EXPORT int32_t PostMessageA(intptr_t hwnd, int32_t msg, intptr_t wparam, intptr_t lparam)
{
    struct window *win = find_handle(hwnd);
    if (!win) return 0;
    call_proc(win->proc, hwnd, msg, wparam, lparam);
    return 1;
}

EXPORT int32_t FindWindowA(const char *cls, const char *title)
{
    for (int i = 0; i < window_count; i++) {
        if (title && strcmp(windows[i].title, title) != 0) continue;
        if (cls && strcasecmp(windows[i].cls, cls) != 0) continue;
        return (int32_t)windows[i].handle;
    }
    return 0;
}

EXPORT int32_t PlaySound(const char *file, intptr_t module, int32_t flags)
{
    log_line("PlaySound", file);
    return file && access(file, R_OK) == 0;
}

EXPORT int32_t SetErrorMode(int32_t mode) { int32_t old = error_mode; error_mode = mode; return old; }
EXPORT int32_t GetErrorMode(void) { return error_mode; }
