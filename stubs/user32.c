/* Stand-in for Windows' user32.dll (see README.md), built as libuser32.so beside the library's dll:
   only GetAsyncKeyState, which reads the keys held on the X display with XQueryKeymap. */
#include <X11/Xlib.h>
#include <X11/keysym.h>

/* The virtual-key codes of an ordinary keyboard as X keysyms, in runs where both go in step:
   codes first to last are keysyms sym onward. */
static const struct { int first, last; KeySym sym; } runs[] = {
    {8, 8, XK_BackSpace}, {9, 9, XK_Tab}, {13, 13, XK_Return}, {16, 16, XK_Shift_L},
    {17, 17, XK_Control_L}, {18, 18, XK_Alt_L}, {19, 19, XK_Pause}, {20, 20, XK_Caps_Lock},
    {27, 27, XK_Escape}, {32, 32, XK_space}, {33, 35, XK_Prior}, {36, 36, XK_Home},
    {37, 40, XK_Left}, {45, 45, XK_Insert}, {46, 46, XK_Delete}, {48, 57, XK_0}, {65, 90, XK_a},
    {96, 105, XK_KP_0}, {106, 111, XK_KP_Multiply}, {112, 123, XK_F1},
    /* Shift, Control and Alt count as held when the right-hand key is down too. */
    {16, 16, XK_Shift_R}, {17, 17, XK_Control_R}, {18, 18, XK_Alt_R},
};

/* The high bit (0x8000) while the key is down, else 0. */
short GetAsyncKeyState(int vKey)
{
    static Display *display;
    char keys[32];
    KeyCode code;
    unsigned i;

    if (!display && !(display = XOpenDisplay(NULL)))
        return 0;
    XQueryKeymap(display, keys);
    for (i = 0; i < sizeof runs / sizeof runs[0]; i++) {
        if (vKey < runs[i].first || vKey > runs[i].last)
            continue;
        code = XKeysymToKeycode(display, runs[i].sym + (vKey - runs[i].first));
        if (code && (keys[code / 8] & (1 << (code % 8))))
            return (short)0x8000;
    }
    return 0;
}
