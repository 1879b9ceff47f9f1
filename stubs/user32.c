/* Stand-in for Windows' user32 under Mono (not Windows' code): Mono has no LockWindowUpdate,
 * and a libuser32.so beside the program answers every user32 call that the programs declare.
 * There is no Win32 window behind a Mono control, so messages are taken and answered with 0. */
#include <stdint.h>

static void *locked_window;

/* One window at a time may be locked; a null handle releases the lock. */
int LockWindowUpdate(void *hwnd)
{
    if (hwnd == 0) {
        locked_window = 0;
        return 1;
    }
    if (locked_window != 0 && locked_window != hwnd)
        return 0;
    locked_window = hwnd;
    return 1;
}

intptr_t SendMessageA(void *hwnd, unsigned int msg, intptr_t wparam, intptr_t lparam)
{
    return 0;
}
