/* Stand-in for user32, of which the program calls GetAsyncKeyState alone (formMain._iskeyPressed,
   for Ctrl+A in the lists): answers from the X server's key state, -32768 (high bit) while the
   key is held. Covers Shift, Ctrl, Alt, letters and digits. */
#include <X11/Xlib.h>
#include <X11/keysym.h>

static Display *display;

static int held(KeySym sym)
{
    char keys[32];
    KeyCode code = XKeysymToKeycode(display, sym);
    XQueryKeymap(display, keys);
    return code != 0 && (keys[code / 8] & (1 << (code % 8)));
}

short GetAsyncKeyState(int vkey)
{
    int down = 0;
    if (display == NULL && (display = XOpenDisplay(NULL)) == NULL)
        return 0;
    if (vkey == 0x10)
        down = held(XK_Shift_L) || held(XK_Shift_R);
    else if (vkey == 0x11)
        down = held(XK_Control_L) || held(XK_Control_R);
    else if (vkey == 0x12)
        down = held(XK_Alt_L) || held(XK_Alt_R);
    else if (vkey >= 'A' && vkey <= 'Z')
        down = held(XK_a + vkey - 'A');
    else if (vkey >= '0' && vkey <= '9')
        down = held(XK_0 + vkey - '0');
    return down ? (short)0x8000 : 0;
}
