/* Stand-in for the Windows dwmapi.dll, built into libdwmapi.so so that Mono finds it for
   "dwmapi.dll" through LD_LIBRARY_PATH. It draws nothing: it answers that desktop composition
   is on and writes each call it gets, with its arguments, to standard error. Mono ignores
   PreserveSig:=False, so the functions are called as the VB declares them. */
#include <stdio.h>

int DwmIsCompositionEnabled(void)
{
    fprintf(stderr, "dwmapi stand-in: DwmIsCompositionEnabled() = 1\n");
    return 1;
}

int DwmExtendFrameIntoClientArea(void *hwnd, const int *margins)
{
    fprintf(stderr, "dwmapi stand-in: DwmExtendFrameIntoClientArea(%p, left %d, right %d, top %d, bottom %d)\n",
            hwnd, margins[0], margins[1], margins[2], margins[3]);
    return 0;
}
