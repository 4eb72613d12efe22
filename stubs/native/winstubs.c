/* Native stand-in for two Windows DLL entry points that src/UtilityFunctions.vb declares, so the
   calls return under Mono on Linux (App.config maps user32.dll and hhctrl.ocx here with dllmap):
   GetSystemMetrics (user32.dll) and HtmlHelpA (hhctrl.ocx, the HTML Help viewer).
   Signatures follow the VB Declare lines: Integer = int32, Long = int64, ByVal String = ANSI char*. */
#include <stdint.h>

/* Scroll-bar metrics the program asks for, in pixels; other indices are unknown here and give 0. */
int32_t GetSystemMetrics(int32_t nIndex)
{
    switch (nIndex) {
    case 2:  /* SM_CXVSCROLL */
    case 3:  /* SM_CYHSCROLL */
    case 20: /* SM_CYVSCROLL */
    case 21: /* SM_CXHSCROLL */
        return 17;
    default:
        return 0;
    }
}

/* There is no help viewer on Linux and the .chm files are not shipped: open no window, return 0. */
int32_t HtmlHelpA(int32_t hWnd, const char *lpHelpFile, int32_t wCommand, int32_t dwData)
{
    return 0;
}
