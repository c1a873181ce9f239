/* Stand-in for shell32.dll: native glue only, for a program whose Declares of Lib "shell32.dll"
 * find libshell32.so beside it. ShellExecuteA hands its call to the handler that the SHDocVw
 * stand-in registers with SetHandler (stubs/SHDocVw/Desktop.vb); with none registered it fails
 * and returns 0, as Windows does for a file that can't be opened. */
#include <stdint.h>

typedef intptr_t (*handler_t)(int function, intptr_t a, intptr_t b, intptr_t c);
static handler_t handler;

void SetHandler(handler_t h) { handler = h; }

int ShellExecuteA(int hWnd, const char *operation, const char *file, const char *parameters,
                  const char *directory, int showCmd)
{
    (void)hWnd; (void)directory; (void)showCmd;
    return handler ? (int)handler(1, (intptr_t)operation, (intptr_t)file, (intptr_t)parameters) : 0;
}
