/*
 * Stand-in for the Windows host library user32.dll, which cannot be had here. Mono loads it as
 * libuser32.so for the program's DllImport("user32.dll"). It exports only GetWindowRect, which
 * reports failure and leaves the rectangle as it is.
 */
int GetWindowRect(void *hwnd, void *rect)
{
    (void)hwnd;
    (void)rect;
    return 0;
}
