/* Stand-in for user32.dll: native glue only, for a program whose Declares of Lib "user32" find
 * libuser32.so beside it. It holds no window logic: each function hands its call to the handler
 * that the SHDocVw stand-in registers with SetHandler (stubs/SHDocVw/Desktop.vb), numbered as
 * there. With none registered it is a desktop where IE isn't running: every call returns 0. */
#include <stdint.h>

typedef intptr_t (*handler_t)(int function, intptr_t a, intptr_t b, intptr_t c);
static handler_t handler;

void SetHandler(handler_t h) { handler = h; }

static int call(int function, intptr_t a, intptr_t b, intptr_t c)
{
    return handler ? (int)handler(function, a, b, c) : 0;
}

int EnumWindows(void *callback, int lParam) { return call(1, (intptr_t)callback, lParam, 0); }
int EnumChildWindows(intptr_t hWnd, void *callback, int lParam) { return call(2, hWnd, (intptr_t)callback, lParam); }
int GetWindowTextA(intptr_t hWnd, char *text, int cch) { return call(3, hWnd, (intptr_t)text, cch); }
int IsIconic(int hWnd) { return call(4, hWnd, 0, 0); }
int IsWindowEnabled(int hWnd) { return call(5, hWnd, 0, 0); }
int IsWindowVisible(intptr_t hWnd) { return call(6, hWnd, 0, 0); }
int SendMessageA(int hWnd, int msg, int wParam, int64_t *lParam) { (void)lParam; return call(7, hWnd, msg, wParam); }
int GetWindowPlacement(int hWnd, void *placement) { return call(8, hWnd, (intptr_t)placement, 0); }
