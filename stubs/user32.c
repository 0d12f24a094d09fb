/* Stand-in for the three Windows user32 calls that frmSetup.vb declares, built as
 * libuser32.so beside the exe. There is no Windows message queue, window or cursor clip
 * here: no message is delivered, and freeing the cursor needs nothing. */

int PostThreadMessageA(int thread, int msg, int wparam, int lparam)
{
    return 0;
}

int ClipCursor(void *rect)
{
    return 1;
}

int SendMessageA(int window, int msg, int wparam, int lparam)
{
    return 0;
}
