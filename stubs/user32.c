/* Stand-in for the Windows user32.dll, built into libuser32.so so that Mono finds it for
   "user32.dll" through LD_LIBRARY_PATH. It moves no window: it only writes each call it gets,
   with its arguments, to standard error, and answers that the call succeeded. */
#include <stdio.h>

int ReleaseCapture(void)
{
    fprintf(stderr, "user32 stand-in: ReleaseCapture()\n");
    return 1;
}

int SendMessage(void *hwnd, int msg, int wParam, int lParam)
{
    fprintf(stderr, "user32 stand-in: SendMessage(%p, 0x%X, 0x%X, %d)\n", hwnd, msg, wParam, lParam);
    return 1;
}
