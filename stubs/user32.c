/* Stand-in for the Windows user32.dll hot key calls that frmToyLauncher declares
 * (RegisterHotKey, UnregisterHotKey), for Mono on X11.  RegisterHotKey grabs the key on the
 * root window; a listener thread with its own display connection turns each press into a
 * WM_HOTKEY posted to the window, as a ClientMessage of type "_SWF_PostMessageAtom" that
 * Mono's X11 driver hands on as a posted message. */
#include <X11/Xlib.h>
#include <pthread.h>
#include <string.h>

#define WM_HOTKEY 0x312
#define MOD_ALT 0x1
#define MOD_CONTROL 0x2
#define MOD_SHIFT 0x4
#define MOD_WIN 0x8
#define MAX_KEYS 64

struct hotkey { long hwnd; int id; int keycode; unsigned int state; int used; };

static struct hotkey keys[MAX_KEYS];
static Display *dpy;
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;
static int grab_failed;

static int on_error(Display *d, XErrorEvent *e) { grab_failed = 1; return 0; }

static void post_hotkey(long hwnd, int id)
{
    XEvent ev;
    memset(&ev, 0, sizeof ev);
    ev.xclient.type = ClientMessage;
    ev.xclient.window = (Window)hwnd;
    ev.xclient.message_type = XInternAtom(dpy, "_SWF_PostMessageAtom", False);
    ev.xclient.format = 32;
    ev.xclient.data.l[0] = hwnd;
    ev.xclient.data.l[1] = WM_HOTKEY;
    ev.xclient.data.l[2] = id;
    ev.xclient.data.l[3] = 0;
    XSendEvent(dpy, (Window)hwnd, False, NoEventMask, &ev);
    XFlush(dpy);
}

static void *listen_keys(void *arg)
{
    XEvent ev;
    for (;;) {
        XNextEvent(dpy, &ev);
        if (ev.type != KeyPress)
            continue;
        pthread_mutex_lock(&lock);
        for (int i = 0; i < MAX_KEYS; i++)
            if (keys[i].used && keys[i].keycode == (int)ev.xkey.keycode &&
                keys[i].state == (ev.xkey.state & (ShiftMask | ControlMask | Mod1Mask | Mod4Mask)))
                post_hotkey(keys[i].hwnd, keys[i].id);
        pthread_mutex_unlock(&lock);
    }
    return NULL;
}

int RegisterHotKey(long hwnd, int id, int modifiers, int vk)
{
    pthread_t thread;
    int slot = -1;

    pthread_mutex_lock(&lock);
    if (!dpy) {
        dpy = XOpenDisplay(NULL);
        if (!dpy || pthread_create(&thread, NULL, listen_keys, NULL) != 0) {
            pthread_mutex_unlock(&lock);
            return 0;
        }
    }
    for (int i = 0; i < MAX_KEYS && slot < 0; i++)
        if (!keys[i].used)
            slot = i;
    if (slot < 0) {
        pthread_mutex_unlock(&lock);
        return 0;
    }
    keys[slot].hwnd = hwnd;
    keys[slot].id = id;
    keys[slot].keycode = XKeysymToKeycode(dpy, (KeySym)vk);
    keys[slot].state = (modifiers & MOD_ALT ? Mod1Mask : 0) | (modifiers & MOD_CONTROL ? ControlMask : 0) |
                       (modifiers & MOD_SHIFT ? ShiftMask : 0) | (modifiers & MOD_WIN ? Mod4Mask : 0);

    /* A key that another client holds gives BadAccess: the call fails instead of ending the program. */
    XErrorHandler previous = XSetErrorHandler(on_error);
    grab_failed = 0;
    XGrabKey(dpy, keys[slot].keycode, keys[slot].state, DefaultRootWindow(dpy), False, GrabModeAsync, GrabModeAsync);
    XSync(dpy, False);
    XSetErrorHandler(previous);
    keys[slot].used = !grab_failed;
    pthread_mutex_unlock(&lock);
    return keys[slot].used;
}

int UnregisterHotKey(long hwnd, int id)
{
    int found = 0;

    pthread_mutex_lock(&lock);
    for (int i = 0; i < MAX_KEYS; i++)
        if (keys[i].used && keys[i].hwnd == hwnd && keys[i].id == id) {
            XUngrabKey(dpy, keys[i].keycode, keys[i].state, DefaultRootWindow(dpy));
            XFlush(dpy);
            keys[i].used = 0;
            found = 1;
        }
    pthread_mutex_unlock(&lock);
    return found;
}
