/* Stand-in for Windows' user32.dll: the desktop of a machine with no windows.
   Only the functions that src/clsWinApi.vb declares. */
#include <stdint.h>

void *FindWindowEx(void *parent, void *childAfter, const char *className, const char *title) { return 0; }
void *GetWindow(void *hwnd, int command) { return 0; }
int PostMessage(void *hwnd, int msg, int wParam, int lParam) { return 0; }
int IsWindow(void *hwnd) { return 0; }

int GetWindowThreadProcessId(void *hwnd, int32_t *processId)
{
    *processId = 0;
    return 0;
}

int OpenClipboard(void *owner) { return 1; }
int EmptyClipboard(void) { return 1; }
int CloseClipboard(void) { return 1; }
