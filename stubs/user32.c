/*
 * Stand-in for the Windows user32.dll, for running the program on Mono away from Windows.
 * It holds only the clipboard functions that EventComand.SetClipboard calls. The clipboard is
 * a file: the path in the environment variable CLIPBOARD_FILE, else clipboard.bin in the
 * working directory. SetClipboardData takes over the memory block it is given (a block from
 * libkernel32.so's GlobalAlloc) and writes its bytes to that file, so what the program copied
 * can be read back.
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>

void *stub_take_block(uintptr_t handle, size_t *size);

static int is_open;

static const char *clipboard_path(void)
{
    const char *path = getenv("CLIPBOARD_FILE");
    return path && *path ? path : "clipboard.bin";
}

int OpenClipboard(void *owner)
{
    (void)owner;
    if (is_open)
        return 0;
    is_open = 1;
    return 1;
}

int CloseClipboard(void)
{
    if (!is_open)
        return 0;
    is_open = 0;
    return 1;
}

int EmptyClipboard(void)
{
    if (!is_open)
        return 0;
    FILE *f = fopen(clipboard_path(), "wb");
    if (!f)
        return 0;
    fclose(f);
    return 1;
}

void *SetClipboardData(unsigned int format, void *data)
{
    (void)format;
    size_t size;
    void *mem = is_open ? stub_take_block((uintptr_t)data, &size) : NULL;
    if (!mem)
        return NULL;
    FILE *f = fopen(clipboard_path(), "wb");
    size_t written = f ? fwrite(mem, 1, size, f) : 0;
    if (f)
        fclose(f);
    free(mem);
    return f && written == size ? data : NULL;
}
