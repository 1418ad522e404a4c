/* stubs/WinApi: user32, gdi32, winspool.drv, wtsapi32 and olepro32 for 026_LannoLia, 019_TorravoPC ("user", user32)
   and 024_PrilaLio. The program's own windows are Mono's Windows Forms controls: GetFocus, GetParent, IsWindowVisible,
   GetCursorPos and GetKeyState ask Mono's System.Windows.Forms (GetKeyState of the lock keys, the X server). What moves
   or draws windows, hooks or injects input, prints raw or messages other sessions is a plain stand-in that returns what
   the API returns when nothing is there. */
#include "winapi.h"
#include <dlfcn.h>

typedef void MonoObject;                                   /* Mono's embedding API, from the process that loaded us */
#define MONO __attribute__((weak))
MONO void *mono_image_loaded(const char *name);
MONO void *mono_class_from_name(void *image, const char *space, const char *name);
MONO void *mono_class_get_method_from_name(void *klass, const char *name, int params);
MONO MonoObject *mono_runtime_invoke(void *method, void *obj, void **params, MonoObject **exc);
MONO void *mono_object_unbox(MonoObject *obj);

/* Calls a member of System.Windows.Forms (in the Mono process that loaded this library); NULL when that fails. */
static MonoObject *forms(const char *type, const char *member, void *obj, int n, void **args)
{
    void *image = mono_image_loaded ? mono_image_loaded("System.Windows.Forms") : NULL, *klass, *method;
    MonoObject *exc = NULL, *r;
    if (!image || !(klass = mono_class_from_name(image, "System.Windows.Forms", type))
        || !(method = mono_class_get_method_from_name(klass, member, n))) return NULL;
    r = mono_runtime_invoke(method, obj, args, &exc);
    return exc ? NULL : r;
}

static MonoObject *control(int hwnd)
{
    intptr_t h = hwnd;
    void *args[] = { &h };
    return hwnd ? forms("Control", "FromHandle", NULL, 1, args) : NULL;
}

static intptr_t handle_of(MonoObject *c)
{
    MonoObject *h = c ? forms("Control", "get_Handle", c, 0, NULL) : NULL;
    return h ? *(intptr_t *)mono_object_unbox(h) : 0;
}

intptr_t GetFocus(void)
{
    MonoObject *h = forms("XplatUI", "GetFocus", NULL, 0, NULL);
    return h ? *(intptr_t *)mono_object_unbox(h) : 0;
}

int GetParent(int hwnd)
{
    MonoObject *c = control(hwnd);
    return handle_of(c ? forms("Control", "get_Parent", c, 0, NULL) : NULL);
}

int IsWindowVisible(int hwnd)
{
    MonoObject *c = control(hwnd), *v = c ? forms("Control", "get_Visible", c, 0, NULL) : NULL;
    return v && *(char *)mono_object_unbox(v);
}

int GetCursorPos(int *point)
{
    MonoObject *p = forms("Control", "get_MousePosition", NULL, 0, NULL);
    if (!p) return 0;
    memcpy(point, mono_object_unbox(p), 2 * sizeof(int));
    return 1;
}

/* Toggled, for Caps Lock, Num Lock and Scroll Lock: the X server's keyboard indicator of that name (Mono's Windows
   Forms tells none on X11, where Control.IsKeyLocked is always False); libX11 is Mono's own, opened as it runs. */
static int locked(int vk)
{
    static void *display;
    static unsigned long (*atom)(void *, const char *, int);
    static int (*indicator)(void *, unsigned long, int *, int *, void *, int *);
    void *x11 = display ? NULL : dlopen("libX11.so.6", RTLD_LAZY);
    int on = 0;
    if (x11) {
        void *(*open)(const char *) = dlsym(x11, "XOpenDisplay");
        atom = dlsym(x11, "XInternAtom");
        indicator = dlsym(x11, "XkbGetNamedIndicator");
        display = open && atom && indicator ? open(NULL) : NULL;
    }
    return display && indicator(display, atom(display, vk == 20 ? "Caps Lock" : vk == 144 ? "Num Lock" : "Scroll Lock", 0),
                                NULL, &on, NULL, NULL) && on;
}

/* Down (0x8000) for the mouse buttons and Shift, Ctrl, Alt, from Control.MouseButtons and Control.ModifierKeys;
   toggled (1) for the lock keys. */
short GetKeyState(int vk)
{
    static const int keys[][2] = { { 1, 0x100000 }, { 2, 0x200000 }, { 4, 0x400000 }, { 16, 0x10000 }, { 17, 0x20000 }, { 18, 0x40000 } };
    if (vk == 20 || vk == 144 || vk == 145) return locked(vk);
    MonoObject *m = forms("Control", "get_ModifierKeys", NULL, 0, NULL), *b = forms("Control", "get_MouseButtons", NULL, 0, NULL);
    int state = (m ? *(int *)mono_object_unbox(m) : 0) | (b ? *(int *)mono_object_unbox(b) : 0);
    for (int i = 0; i < 6; i++) if (keys[i][0] == vk) return state & keys[i][1] ? (short)0x8000 : 0;
    return 0;
}

#define RETURNS(value, name) int name() { return value; }
/* user32: no such window, menu, hook, device context or message; nothing moved. */
RETURNS(0, ClientToScreen) RETURNS(0, DeleteMenu) RETURNS(0, DrawIcon) RETURNS(0, EnableWindow) RETURNS(0, FindWindowA)
RETURNS(0, GetMenu) RETURNS(-1, GetMenuItemCount) RETURNS(-1, GetMenuItemID) RETURNS(0, GetMenuStringA) RETURNS(0, GetSubMenu)
RETURNS(0, GetSystemMenu) RETURNS(0, GetSystemMetrics) RETURNS(0, GetWindow) RETURNS(0, GetWindowLongA) RETURNS(0, GetWindowRect)
RETURNS(0, GetWindowTextA) RETURNS(0, GetWindowTextLengthA) RETURNS(0, LoadIconA) RETURNS(0, PeekMessageA) RETURNS(0, ReleaseCapture)
RETURNS(0, ScreenToClient) RETURNS(0, SendMessageA) RETURNS(0, SetCursorPos) RETURNS(0, SetParent) RETURNS(0, SetWindowLongA)
RETURNS(0, SetWindowPos) RETURNS(0, GetForegroundWindow) RETURNS(0, RemoveMenu) RETURNS(0, GetKeyboardState)
RETURNS(0, SetWindowsHookExA) RETURNS(0, UnhookWindowsHookEx) RETURNS(0, CallNextHookEx) RETURNS(0, GetDesktopWindow)
RETURNS(0, GetWindowDC) RETURNS(0, ReleaseDC) RETURNS(0, DrawFocusRect) RETURNS(0, GetWindowThreadProcessId) RETURNS(0, SetCapture)
RETURNS(0, ShowWindow) RETURNS(0, GetSysColor)
int ShowCursor(int show) { return show ? 0 : -1; }        /* the display count */
void keybd_event() {}
void mouse_event() {}
/* gdi32: no device context */
RETURNS(0, CreateCompatibleDC) RETURNS(0, CreateCompatibleBitmap) RETURNS(0, SelectObject) RETURNS(0, BitBlt) RETURNS(0, DeleteDC)
RETURNS(-1, GetPixel) RETURNS(-1, SetPixel) RETURNS(0, SetBkMode) RETURNS(0, StretchBlt)
/* winspool.drv: no printer to open, and an empty printer list */
RETURNS(0, OpenPrinterA) RETURNS(0, ClosePrinter) RETURNS(0, StartDocPrinterA) RETURNS(0, EndDocPrinter) RETURNS(0, StartPagePrinter)
RETURNS(0, EndPagePrinter) RETURNS(0, WritePrinter)
int EnumPrintersA(int flags, const char *name, int level, void *buf, int size, int *needed, int *returned)
{
    *needed = *returned = 0;
    return 1;
}
/* wtsapi32: no terminal session to show the message in; olepro32: no picture (E_NOTIMPL) */
RETURNS(0, WTSSendMessageA) RETURNS((int)0x80004001, OleCreatePictureIndirect)
