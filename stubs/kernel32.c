/*
 * Stand-in for the Windows kernel32.dll, for running the program on Mono away from Windows.
 * It holds only the memory functions that EventComand.SetClipboard calls: GlobalAlloc,
 * GlobalLock and GlobalUnlock. Each block handed out is remembered with its size, so that
 * libuser32.so (which links against this library) can take it over through stub_take_block,
 * as the clipboard takes over the memory given to SetClipboardData.
 * The program passes handles through 32-bit Integers, so a block is found by the low 32 bits
 * of its address.
 */
#include <stdint.h>
#include <stdlib.h>

#define MAX_BLOCKS 64

struct block {
    void *mem;
    size_t size;
    int locks;
};

static struct block blocks[MAX_BLOCKS];

static struct block *find(uintptr_t handle)
{
    for (int i = 0; i < MAX_BLOCKS; i++) {
        if (blocks[i].mem && (uint32_t)(uintptr_t)blocks[i].mem == (uint32_t)handle)
            return &blocks[i];
    }
    return NULL;
}

/* Fixed memory: the handle is the block's address. */
void *GlobalAlloc(unsigned int flags, size_t bytes)
{
    (void)flags;
    for (int i = 0; i < MAX_BLOCKS; i++) {
        if (!blocks[i].mem) {
            blocks[i].mem = calloc(1, bytes ? bytes : 1);
            blocks[i].size = bytes;
            blocks[i].locks = 0;
            return blocks[i].mem;
        }
    }
    return NULL;
}

/* Returns the block's address, in the 32 bits that the caller keeps. */
int GlobalLock(int handle)
{
    struct block *b = find((uint32_t)handle);
    if (!b)
        return 0;
    b->locks++;
    return (int)(uint32_t)(uintptr_t)b->mem;
}

/* Returns nonzero while the block is still locked. */
int GlobalUnlock(int handle)
{
    struct block *b = find((uint32_t)handle);
    if (!b || b->locks == 0)
        return 0;
    b->locks--;
    return b->locks;
}

/* For libuser32.so: hands over the block whose address ends in these 32 bits, with its size. */
void *stub_take_block(uintptr_t handle, size_t *size)
{
    struct block *b = find(handle);
    if (!b)
        return NULL;
    void *mem = b->mem;
    *size = b->size;
    b->mem = NULL;
    return mem;
}
