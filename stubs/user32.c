/* A plain stand-in for user32, which belongs to the Windows host and which Mono does not have.
   It exports only the four functions that progressx calls; each does nothing and answers 0, so a
   drag of the process dialog and the restore of the main window run without moving anything.
   Built by the Makefile beside it as user32.dll and User32.dll, the two names the code uses. */
#include <stdint.h>

intptr_t SetForegroundWindow(intptr_t hWnd) { return 0; }
intptr_t ShowWindow(intptr_t hWnd, int nCmdShow) { return 0; }
int SendMessage(intptr_t hWnd, int Msg, int wParam, int lParam) { return 0; }
int ReleaseCapture(void) { return 0; }
