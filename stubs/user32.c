/* Stand-in for the user32 functions the program calls. There are no other programs' windows here
 * (FindWindowExA finds none, SendMessageA reaches none), and the keyboard is a device: Mono keeps
 * Num Lock's state itself, so keybd_event has no key to press. */
void keybd_event(unsigned char vk, unsigned char scan, int flags, int extra)
{
}

/* MAPVK_VK_TO_VSC (0) for the one key the program maps, VK_NUMLOCK; 0 means no translation. */
int MapVirtualKeyA(int code, int type)
{
    return type == 0 && code == 0x90 ? 0x45 : 0;
}

int SendMessageA(int hwnd, int msg, int wparam, int lparam)
{
    return 0;
}

int FindWindowExA(int parent, int after, const char *cls, const char *title)
{
    return 0;
}
