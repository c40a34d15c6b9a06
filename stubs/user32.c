/* Stand-in for Windows' user32.dll, built into libuser32.so beside the program, where Mono looks
   for "user32". It has only the three functions that ClipboardWatcher calls: Windows' clipboard
   viewer chain is not rebuilt here, so no viewer is joined, no next viewer is returned, and
   there is none to leave or to pass a message to. */
#include <stdint.h>

intptr_t SetClipboardViewer(intptr_t hWnd)
{
    (void)hWnd;
    return 0;
}

int ChangeClipboardChain(intptr_t hWndRemove, intptr_t hWndNewNext)
{
    (void)hWndRemove;
    (void)hWndNewNext;
    return 0;
}

intptr_t SendMessage(intptr_t hWnd, int Msg, intptr_t wParam, intptr_t lParam)
{
    (void)hWnd;
    (void)Msg;
    (void)wParam;
    (void)lParam;
    return 0;
}
