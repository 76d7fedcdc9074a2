/* Stand-in for the Windows desktop (user32.dll, kernel32.dll) off Windows: the five functions
   that Time_Form declares, on X11. Mono loads this library in their place through the dllmap
   in stubs/App.config. A hotkey is a key grabbed on the root window; each press is posted to
   the form as WM_HOTKEY through Mono's X11 message atom. */
#include <X11/Xlib.h>
#include <X11/keysym.h>
#include <poll.h>
#include <pthread.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define MAX_ATOMS 64
#define MAX_HOTKEYS 64
#define WM_HOTKEY 0x312

static char *atom_names[MAX_ATOMS];
static int atom_uses[MAX_ATOMS];

static struct { Window hwnd; int id; KeyCode keycode; unsigned int modifiers; } hotkeys[MAX_HOTKEYS];
static Display *display;
static Atom post_message_atom;
static pthread_mutex_t hotkeys_lock = PTHREAD_MUTEX_INITIALIZER;
static int (*other_error_handler)(Display *, XErrorEvent *);
static volatile int grab_failed;
/* The grab holds whatever NumLock (Mod2) or CapsLock (Lock). */
static const unsigned int lock_modifiers[] = { 0, LockMask, Mod2Mask, LockMask | Mod2Mask };

int GlobalFindAtom(const char *name)
{
    for (int i = 0; i < MAX_ATOMS; i++)
        if (atom_uses[i] && strcasecmp(atom_names[i], name) == 0)
            return 0xC000 + i;
    return 0;
}

int GlobalAddAtom(const char *name)
{
    int atom = GlobalFindAtom(name);
    if (atom) {
        atom_uses[atom - 0xC000]++;
        return atom;
    }
    for (int i = 0; i < MAX_ATOMS; i++)
        if (!atom_uses[i]) {
            atom_names[i] = strdup(name);
            atom_uses[i] = 1;
            return 0xC000 + i;
        }
    return 0;
}

int GlobalDeleteAtom(int atom)
{
    int i = atom - 0xC000;
    if (i < 0 || i >= MAX_ATOMS || !atom_uses[i])
        return atom;
    if (--atom_uses[i] == 0)
        free(atom_names[i]);
    return 0;
}

static int on_error(Display *d, XErrorEvent *error)
{
    if (d != display)
        return other_error_handler(d, error);
    grab_failed = 1;
    return 0;
}

/* The display is used under hotkeys_lock only, so that no call waits on it in another thread. */
static void *listen_for_hotkeys(void *unused)
{
    XEvent event;
    struct pollfd connection = { ConnectionNumber(display), POLLIN, 0 };
    for (;;) {
        poll(&connection, 1, 100);
        pthread_mutex_lock(&hotkeys_lock);
        while (XPending(display)) {
            XNextEvent(display, &event);
            for (int i = 0; event.type == KeyPress && i < MAX_HOTKEYS; i++)
                if (hotkeys[i].hwnd && hotkeys[i].keycode == event.xkey.keycode
                    && hotkeys[i].modifiers == (event.xkey.state & ~(LockMask | Mod2Mask))) {
                    XEvent message = { 0 };
                    message.xclient.type = ClientMessage;
                    message.xclient.window = hotkeys[i].hwnd;
                    message.xclient.message_type = post_message_atom;
                    message.xclient.format = 32;
                    message.xclient.data.l[0] = hotkeys[i].hwnd;
                    message.xclient.data.l[1] = WM_HOTKEY;
                    message.xclient.data.l[2] = hotkeys[i].id;
                    XSendEvent(display, hotkeys[i].hwnd, False, NoEventMask, &message);
                    XFlush(display);
                }
        }
        pthread_mutex_unlock(&hotkeys_lock);
    }
    return unused;
}

static void grab(int i, int on)
{
    for (int l = 0; l < 4; l++)
        if (on)
            XGrabKey(display, hotkeys[i].keycode, hotkeys[i].modifiers | lock_modifiers[l],
                     DefaultRootWindow(display), True, GrabModeAsync, GrabModeAsync);
        else
            XUngrabKey(display, hotkeys[i].keycode, hotkeys[i].modifiers | lock_modifiers[l],
                       DefaultRootWindow(display));
}

int RegisterHotKey(void *hwnd, int id, int fsModifiers, int vk)
{
    pthread_t listener;
    int slot = -1, held = 0, registered = 0;
    /* MOD_ALT, MOD_CONTROL, MOD_SHIFT, MOD_WIN */
    unsigned int modifiers = (fsModifiers & 1 ? Mod1Mask : 0) | (fsModifiers & 2 ? ControlMask : 0)
                             | (fsModifiers & 4 ? ShiftMask : 0) | (fsModifiers & 8 ? Mod4Mask : 0);
    if (vk < 0x60 || vk > 0x69)
        return 0;
    if (!display) {
        if (!(display = XOpenDisplay(NULL)))
            return 0;
        post_message_atom = XInternAtom(display, "_SWF_PostMessageAtom", False);
        other_error_handler = XSetErrorHandler(on_error);
        pthread_create(&listener, NULL, listen_for_hotkeys, NULL);
    }
    KeyCode keycode = XKeysymToKeycode(display, XK_KP_0 + (vk - 0x60));
    pthread_mutex_lock(&hotkeys_lock);
    for (int i = 0; i < MAX_HOTKEYS; i++)
        if (!hotkeys[i].hwnd) {
            if (slot < 0)
                slot = i;
        } else if (hotkeys[i].keycode == keycode && hotkeys[i].modifiers == modifiers)
            held = 1;
    if (slot >= 0 && !held) {
        hotkeys[slot].hwnd = (Window)hwnd;
        hotkeys[slot].id = id;
        hotkeys[slot].keycode = keycode;
        hotkeys[slot].modifiers = modifiers;
        grab_failed = 0;
        grab(slot, 1);
        XSync(display, False);
        if (grab_failed) {
            /* another program holds the key */
            grab(slot, 0);
            hotkeys[slot].hwnd = 0;
        }
        registered = !grab_failed;
    }
    pthread_mutex_unlock(&hotkeys_lock);
    return registered;
}

int UnregisterHotKey(void *hwnd, int id)
{
    int found = 0;
    if (!display)
        return 0;
    pthread_mutex_lock(&hotkeys_lock);
    for (int i = 0; i < MAX_HOTKEYS; i++)
        if (hotkeys[i].hwnd == (Window)hwnd && hotkeys[i].id == id) {
            grab(i, 0);
            hotkeys[i].hwnd = 0;
            found = 1;
        }
    XFlush(display);
    pthread_mutex_unlock(&hotkeys_lock);
    return found;
}
