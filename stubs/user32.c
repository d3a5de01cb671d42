/*
 * Stand-in for the four USER32.DLL calls that the note windows make (FindWindow, SetParent,
 * IsWindowVisible, SetWindowPos), for Mono on an X desktop. src/App.config sends the calls here
 * with <dllmap>; the build compiles this file with gcc into libuser32.so beside dalrabex.exe.
 * An X desktop has no Program Manager and no WorkerW window, so this answers as Windows would
 * where neither exists.
 */
#include <stdint.h>

/* No window of that class or title exists. */
intptr_t FindWindow(const char *lpClassName, const char *lpWindowName)
{
    return 0;
}

/* The only handles asked about are FindWindow's, and no such window exists. */
int IsWindowVisible(int hWnd)
{
    return 0;
}

/* The note had no parent before: the previous parent is none. */
intptr_t SetParent(intptr_t hWndChild, intptr_t hWndNewParent)
{
    return 0;
}

/* Nothing to reorder on this desktop; the call succeeds. */
int SetWindowPos(int hWnd, int hWndInsertAfter, int x, int y, int cx, int cy, int wFlags)
{
    return 1;
}
