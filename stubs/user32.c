/* Stand-in for Windows' user32 on Linux: loaded by Mono as libuser32.so beside RxControl.dll for the
 * one call RxControl.Digits makes. HideCaret changes nothing here and answers success. */
int HideCaret(void *hWnd)
{
    (void)hWnd;
    return 1;
}
