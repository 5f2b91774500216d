/* Stand-in for Windows' user32.dll hotkey service, built as libuser32.so: RegisterHotKey and
   UnregisterHotKey accept the registration and its release. No key presses are delivered. */
int RegisterHotKey(void *hWnd, int id, unsigned int fsModifiers, unsigned int vk)
{
    return 1;
}

int UnregisterHotKey(void *hWnd, int id)
{
    return 1;
}
