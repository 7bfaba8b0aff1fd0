/*
 * Stand-in for user32's SendMessage as PaddedTextBox calls it, for running without Windows. Mono
 * maps user32.dll to this library (dllmap.config). EM_SETRECT keeps the rectangle for the window
 * handle and EM_GETRECT gives it back (all zero before any was set).
 */
#include <stdlib.h>
#include <string.h>

#define EM_GETRECT 178
#define EM_SETRECT 179

struct rect {
    int left, top, right, bottom;
};

struct kept {
    void *handle;
    struct rect rect;
    struct kept *next;
};

static struct kept *rects;

int SendMessage(void *handle, int message, void *wparam, struct rect *rect)
{
    struct kept *item = rects;
    (void)wparam;
    while (item && item->handle != handle)
        item = item->next;
    if (message == EM_SETRECT) {
        if (!item) {
            item = calloc(1, sizeof *item);
            item->handle = handle;
            item->next = rects;
            rects = item;
        }
        item->rect = *rect;
    } else if (message == EM_GETRECT) {
        if (item)
            *rect = item->rect;
        else
            memset(rect, 0, sizeof *rect);
    }
    return 0;
}
