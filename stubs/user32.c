/* Stand-in for the Windows library user32, built to libuser32.so: the five calls that
 * SettingForm.vb declares, done over the X display. A window message reaches a window as the
 * ClientMessage _SWF_PostMessageAtom {hwnd, msg, wParam, lParam}, which Mono's X11 driver turns
 * into that message for a form and the zoom engine stand-in reads. Hotkeys are key grabs on the
 * root window, watched by a thread on this library's own connection. */
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <X11/keysym.h>
#include <pthread.h>
#include <poll.h>
#include <stdint.h>
#include <string.h>

#define WM_HOTKEY 0x312
#define MOD_ALT 1
#define MOD_CONTROL 2
#define MOD_SHIFT 4
#define MODIFIER_MASK (ShiftMask | ControlMask | Mod1Mask)
#define MAX_HOTKEYS 128

struct hotkey { Window hwnd; int id, mods, vk; unsigned int state; KeyCode code; };

static Display *dpy;
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;
static struct hotkey hotkeys[MAX_HOTKEYS];
static int count;
static int failed;
static int (*previous)(Display *, XErrorEvent *);

static int on_error(Display *d, XErrorEvent *e) { (void)d; (void)e; failed = 1; return 0; }

/* Errors of the requests between begin and end are caught here, not by Mono's handler. */
static void begin(void) { failed = 0; previous = XSetErrorHandler(on_error); }
static int end(void) { XSync(dpy, False); XSetErrorHandler(previous); return !failed; }

static void post(Window hwnd, long msg, long wparam, long lparam)
{
    XEvent e;
    memset(&e, 0, sizeof e);
    e.xclient.type = ClientMessage;
    e.xclient.window = hwnd;
    e.xclient.format = 32;
    e.xclient.message_type = XInternAtom(dpy, "_SWF_PostMessageAtom", False);
    e.xclient.data.l[0] = (long)hwnd;
    e.xclient.data.l[1] = msg;
    e.xclient.data.l[2] = wparam;
    e.xclient.data.l[3] = lparam;
    begin();
    XSendEvent(dpy, hwnd, False, NoEventMask, &e);
    end();
}

static void *watch(void *unused)
{
    struct pollfd p = { ConnectionNumber(dpy), POLLIN, 0 };
    (void)unused;
    for (;;) {
        pthread_mutex_lock(&lock);
        while (XPending(dpy)) {
            XEvent e;
            XNextEvent(dpy, &e);
            if (e.type != KeyPress) continue;
            for (int i = 0; i < count; i++)
                if (hotkeys[i].code == e.xkey.keycode && hotkeys[i].state == (e.xkey.state & MODIFIER_MASK))
                    post(hotkeys[i].hwnd, WM_HOTKEY, hotkeys[i].id, (long)hotkeys[i].vk << 16 | hotkeys[i].mods);
        }
        pthread_mutex_unlock(&lock);
        poll(&p, 1, 100);
    }
    return NULL;
}

/* Opens this library's connection on first use; the caller holds the lock. */
static Display *display(void)
{
    pthread_t thread;
    if (dpy == NULL && (dpy = XOpenDisplay(NULL)) != NULL)
        pthread_create(&thread, NULL, watch, NULL);
    return dpy;
}

static KeySym keysym(int vk)
{
    static const KeySym navigation[] = { XK_Prior, XK_Next, XK_End, XK_Home, XK_Left, XK_Up, XK_Right, XK_Down };
    static const struct { int vk; KeySym sym; } other[] = {
        { 0x08, XK_BackSpace }, { 0x09, XK_Tab }, { 0x0D, XK_Return }, { 0x13, XK_Pause },
        { 0x1B, XK_Escape }, { 0x20, XK_space }, { 0x2D, XK_Insert }, { 0x2E, XK_Delete },
        { 0x6A, XK_KP_Multiply }, { 0x6B, XK_KP_Add }, { 0x6D, XK_KP_Subtract }, { 0x6E, XK_KP_Decimal },
        { 0x6F, XK_KP_Divide }, { 0xBA, XK_semicolon }, { 0xBB, XK_equal }, { 0xBC, XK_comma },
        { 0xBD, XK_minus }, { 0xBE, XK_period }, { 0xBF, XK_slash }, { 0xC0, XK_grave },
        { 0xDB, XK_bracketleft }, { 0xDC, XK_backslash }, { 0xDD, XK_bracketright }, { 0xDE, XK_apostrophe } };
    if (vk >= 'A' && vk <= 'Z') return XK_a + (vk - 'A');
    if (vk >= '0' && vk <= '9') return XK_0 + (vk - '0');
    if (vk >= 0x60 && vk <= 0x69) return XK_KP_0 + (vk - 0x60);
    if (vk >= 0x70 && vk <= 0x87) return XK_F1 + (vk - 0x70);
    if (vk >= 0x21 && vk <= 0x28) return navigation[vk - 0x21];
    for (size_t i = 0; i < sizeof other / sizeof other[0]; i++)
        if (other[i].vk == vk) return other[i].sym;
    return NoSymbol;
}

int RegisterHotKey(void *hwnd, int id, int mods, int vk)
{
    int ok = 0;
    pthread_mutex_lock(&lock);
    if (display() != NULL && count < MAX_HOTKEYS) {
        KeySym sym = keysym(vk);
        KeyCode code = sym == NoSymbol ? 0 : XKeysymToKeycode(dpy, sym);
        unsigned int state = (mods & MOD_ALT ? Mod1Mask : 0) | (mods & MOD_CONTROL ? ControlMask : 0)
                           | (mods & MOD_SHIFT ? ShiftMask : 0);
        ok = code != 0;
        for (int i = 0; ok && i < count; i++)
            ok = !(hotkeys[i].code == code && hotkeys[i].state == state);
        if (ok) {
            begin();
            XGrabKey(dpy, code, state, DefaultRootWindow(dpy), False, GrabModeAsync, GrabModeAsync);
            ok = end();
        }
        if (ok) hotkeys[count++] = (struct hotkey){ (Window)(uintptr_t)hwnd, id, mods, vk, state, code };
    }
    pthread_mutex_unlock(&lock);
    return ok;
}

int UnregisterHotKey(void *hwnd, int id)
{
    int found = 0;
    pthread_mutex_lock(&lock);
    for (int i = 0; i < count; i++) {
        if (hotkeys[i].hwnd != (Window)(uintptr_t)hwnd || hotkeys[i].id != id) continue;
        XUngrabKey(dpy, hotkeys[i].code, hotkeys[i].state, DefaultRootWindow(dpy));
        XFlush(dpy);
        hotkeys[i--] = hotkeys[--count];
        found = 1;
    }
    pthread_mutex_unlock(&lock);
    return found;
}

/* The same string gives the same atom, and so the same number, in every process on the display. */
int RegisterWindowMessage(const char *name)
{
    int id = 0;
    pthread_mutex_lock(&lock);
    if (display() != NULL) id = 0xC000 | (int)(XInternAtom(dpy, name, False) & 0x3FFF);
    pthread_mutex_unlock(&lock);
    return id;
}

static Window find(Window w, const char *class_name)
{
    XClassHint hint;
    Window root, parent, *children, found = 0;
    unsigned int n;
    if (XGetClassHint(dpy, w, &hint)) {
        if (strcmp(hint.res_class, class_name) == 0 || strcmp(hint.res_name, class_name) == 0) found = w;
        XFree(hint.res_name);
        XFree(hint.res_class);
    }
    if (!found && XQueryTree(dpy, w, &root, &parent, &children, &n)) {
        for (unsigned int i = 0; !found && i < n; i++) found = find(children[i], class_name);
        if (children) XFree(children);
    }
    return found;
}

void *FindWindow(const char *class_name, const char *window_name)
{
    Window found = 0;
    (void)window_name;
    pthread_mutex_lock(&lock);
    if (display() != NULL && class_name != NULL) {
        begin();
        found = find(DefaultRootWindow(dpy), class_name);
        end();
    }
    pthread_mutex_unlock(&lock);
    return (void *)(uintptr_t)found;
}

void *SendMessage(void *hwnd, int msg, int wparam, int lparam)
{
    pthread_mutex_lock(&lock);
    if (display() != NULL) post((Window)(uintptr_t)hwnd, msg, wparam, lparam);
    pthread_mutex_unlock(&lock);
    return NULL;
}
