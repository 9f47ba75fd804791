/* Stand-in for Windows' user32.dll (see README.md), built as libuser32.so beside the library's dll:
   only GetAsyncKeyState, which reads the keys held on the X display with XQueryKeymap. */
#include <X11/Xlib.h>
#include <X11/keysym.h>

/* The virtual-key codes that SchaueCam asks for, as X keysyms. */
static KeySym keysym_for(int vkey)
{
    switch (vkey) {
    case 33: return XK_Prior;
    case 34: return XK_Next;
    case 37: return XK_Left;
    case 38: return XK_Up;
    case 39: return XK_Right;
    case 40: return XK_Down;
    case 65: return XK_a;
    case 67: return XK_c;
    case 89: return XK_y;
    }
    if (vkey >= 97 && vkey <= 105)
        return XK_KP_1 + (vkey - 97);
    return NoSymbol;
}

/* The high bit (0x8000) while the key is down, else 0. */
short GetAsyncKeyState(int vKey)
{
    static Display *display;
    char keys[32];
    KeySym sym = keysym_for(vKey);
    KeyCode code;

    if (sym == NoSymbol || (!display && !(display = XOpenDisplay(NULL))))
        return 0;
    code = XKeysymToKeycode(display, sym);
    if (!code)
        return 0;
    XQueryKeymap(display, keys);
    return (keys[code / 8] & (1 << (code % 8))) ? (short)0x8000 : 0;
}
