/* Stand-in for the one function of Windows' user32 that the program declares, GetAsyncKeyState.
   Mono loads Lib "user32" as libuser32.so beside the program. The key state comes from the X
   server's keyboard (XQueryKeymap), so a key counts while another program has the focus. */
#include <X11/Xlib.h>
#include <X11/keysym.h>

static Display *display;
static int was_down[256];

/* The X key symbol for a Windows key code: Enter, Escape, space, the digits and the letters. */
static KeySym key_symbol(int vkey)
{
    if (vkey == 13) return XK_Return;
    if (vkey == 27) return XK_Escape;
    if (vkey == 32) return XK_space;
    if (vkey >= '0' && vkey <= '9') return XK_0 + (vkey - '0');
    if (vkey >= 'A' && vkey <= 'Z') return XK_a + (vkey - 'A');
    return NoSymbol;
}

/* -32767 when the key is down and was not at the previous call for that code, -32768 while it
   stays down, 0 when it is up or no key here has that code. */
int GetAsyncKeyState(int vkey)
{
    char keys[32];
    KeySym symbol = key_symbol(vkey);
    KeyCode code;
    int down, previous;

    if (symbol == NoSymbol || (!display && !(display = XOpenDisplay(NULL))))
        return 0;
    code = XKeysymToKeycode(display, symbol);
    if (code == 0)
        return 0;
    XQueryKeymap(display, keys);
    down = (keys[code / 8] >> (code % 8)) & 1;
    previous = was_down[vkey];
    was_down[vkey] = down;
    if (!down)
        return 0;
    return previous ? -32768 : -32767;
}
