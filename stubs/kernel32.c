/* Stand-in for the Windows kernel32.dll global atom calls that frmToyLauncher declares
 * (GlobalAddAtomA, GlobalDeleteAtom): an atom table in this process, atoms from 0xC000 up. */
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define FIRST_ATOM 0xC000
#define MAX_ATOMS 0x3FFF

static char *names[MAX_ATOMS];
static int counts[MAX_ATOMS];

unsigned short GlobalAddAtomA(const char *name)
{
    int free_slot = -1;

    for (int i = 0; i < MAX_ATOMS; i++) {
        if (names[i] && strcasecmp(names[i], name) == 0) {
            counts[i]++;
            return FIRST_ATOM + i;
        }
        if (!names[i] && free_slot < 0)
            free_slot = i;
    }
    if (free_slot < 0)
        return 0;
    names[free_slot] = strdup(name);
    counts[free_slot] = 1;
    return FIRST_ATOM + free_slot;
}

unsigned short GlobalDeleteAtom(unsigned short atom)
{
    int i = atom - FIRST_ATOM;

    if (i < 0 || i >= MAX_ATOMS || !names[i])
        return atom;
    if (--counts[i] == 0) {
        free(names[i]);
        names[i] = NULL;
    }
    return 0;
}
