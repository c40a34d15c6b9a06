/* Stand-in for Windows' user32.dll, built into libuser32.so beside the program, where Mono looks
   for "user32". It has only SetClipboardViewer, which ClipboardWatcher calls: Windows' clipboard
   viewer chain is not rebuilt here, so no viewer is joined and no previous viewer is returned. */
#include <stdint.h>

intptr_t SetClipboardViewer(intptr_t hWnd)
{
    (void)hWnd;
    return 0;
}
