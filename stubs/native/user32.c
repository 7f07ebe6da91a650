/*
 * Stand-in for Windows' user32.dll under Mono: only SendMessageA, which the program calls to colour
 * a progress bar (PBM_SETSTATE). Declared in the forms as (hwnd, wMsg, wParam, lParam) As Integer.
 * Built as libuser32.so beside the exe, where Mono finds it for `Lib "user32"`.
 */
int SendMessageA(int hwnd, int wMsg, int wParam, int lParam) {
    (void)hwnd; (void)wMsg; (void)wParam; (void)lParam;
    return 0;
}
