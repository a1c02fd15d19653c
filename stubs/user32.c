/* Stand-in for the three Windows user32 calls that TextPro and ControledTextBoxI declare.
   Mono looks for libuser32.so beside the exe. A window's value for an index is kept here. */
#define SLOTS 4096
static struct { int hwnd, index, value; } kept[SLOTS];
static int used;

static int find(int hwnd, int index)
{
    for (int i = 0; i < used; i++)
        if (kept[i].hwnd == hwnd && kept[i].index == index)
            return i;
    return -1;
}

int GetWindowLong(int hwnd, int index)
{
    int i = find(hwnd, index);
    return i < 0 ? 0 : kept[i].value;
}

int SetWindowLong(int hwnd, int index, int value)
{
    int i = find(hwnd, index), before = 0;
    if (i < 0) {
        if (used == SLOTS)
            return 0;
        i = used++;
        kept[i].hwnd = hwnd;
        kept[i].index = index;
    } else {
        before = kept[i].value;
    }
    kept[i].value = value;
    return before;
}

int SetWindowPos(void *hwnd, int after, int left, int top, int width, int height, int flags)
{
    return 1;
}
