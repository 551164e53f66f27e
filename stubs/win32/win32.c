/* Stand-in for the Windows calls that HotkeyManager makes: RegisterHotKey and UnregisterHotKey
   of User32.dll, GlobalAddAtom and GlobalDeleteAtom of kernel32.dll. It keeps their bookkeeping
   for real, but it does not read the keyboard: key presses are a device, so whoever presses a
   hotkey sends WM_HOTKEY with its ID to the window. Mono finds it as libUser32.so beside the
   program; kernel32.dll Mono maps to itself, so the same library is preloaded (LD_PRELOAD). */
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define FIRST_ATOM 0xC000
#define MAX_ATOMS 0x3FFF
#define MAX_HOTKEYS 1024

static char *atom_names[MAX_ATOMS];
static int atom_refs[MAX_ATOMS];

struct hotkey { void *hwnd; int id; unsigned modifiers, vk; };
static struct hotkey hotkeys[MAX_HOTKEYS];
static int hotkey_count;

/* The same string (in any case) gives the same atom and counts a reference; 0 on failure. */
int GlobalAddAtom(const char *name)
{
    int i, free_slot = -1;
    if (name == NULL || *name == '\0')
        return 0;
    for (i = 0; i < MAX_ATOMS; i++) {
        if (atom_names[i] != NULL && strcasecmp(atom_names[i], name) == 0) {
            atom_refs[i]++;
            return FIRST_ATOM + i;
        }
        if (atom_names[i] == NULL && free_slot < 0)
            free_slot = i;
    }
    if (free_slot < 0)
        return 0;
    atom_names[free_slot] = strdup(name);
    atom_refs[free_slot] = 1;
    return FIRST_ATOM + free_slot;
}

/* Drops a reference, freeing the atom with the last one; 0 on success, the atom on failure. */
int GlobalDeleteAtom(unsigned short atom)
{
    int i = atom - FIRST_ATOM;
    if (i < 0 || i >= MAX_ATOMS || atom_names[i] == NULL)
        return atom;
    if (--atom_refs[i] == 0) {
        free(atom_names[i]);
        atom_names[i] = NULL;
    }
    return 0;
}

/* Refuses a combination that is taken and an ID that the window already uses; non-zero on success. */
int RegisterHotKey(void *hwnd, int id, unsigned modifiers, unsigned vk)
{
    int i;
    for (i = 0; i < hotkey_count; i++)
        if ((hotkeys[i].modifiers == modifiers && hotkeys[i].vk == vk) ||
            (hotkeys[i].hwnd == hwnd && hotkeys[i].id == id))
            return 0;
    if (hotkey_count == MAX_HOTKEYS)
        return 0;
    hotkeys[hotkey_count].hwnd = hwnd;
    hotkeys[hotkey_count].id = id;
    hotkeys[hotkey_count].modifiers = modifiers;
    hotkeys[hotkey_count].vk = vk;
    hotkey_count++;
    return 1;
}

/* Non-zero on success, 0 when the window has no hotkey with that ID. */
int UnregisterHotKey(void *hwnd, int id)
{
    int i;
    for (i = 0; i < hotkey_count; i++)
        if (hotkeys[i].hwnd == hwnd && hotkeys[i].id == id) {
            hotkeys[i] = hotkeys[--hotkey_count];
            return 1;
        }
    return 0;
}
