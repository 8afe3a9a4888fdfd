/* Stand-in for user32's SetWindowLongA, which Mono finds but can't call: there are no window
 * owners to set here, so it changes nothing and returns 0, the previous value. */
int SetWindowLongA(int hwnd, int nIndex, int dwNewLong)
{
    return 0;
}
