/* Stand-in for the Windows shell and menu calls around a context-menu handler: shell32's
 * DragQueryFileW (reads a DROPFILES drop list) and user32's InsertMenuItemW, with the host's side
 * of the menu (CreatePopupMenu, GetMenuItemCount, GetMenuStringW, GetMenuItemID, DestroyMenu).
 * Menus are kept in memory; a handle is a small number, as user32's are. Built as libshell32.so
 * and libuser32.so, which mono finds for "shell32.dll" and "user32.dll" beside the handler. */
#include <stdint.h>
#include <string.h>

typedef uint16_t WCHAR;
typedef struct { uint32_t pFiles; int32_t x, y, fNC, fWide; } DROPFILES;
typedef struct {
    uint32_t cbSize, fMask, fType, fState, wID;
    void *hSubMenu, *hbmpChecked, *hbmpUnchecked;
    uintptr_t dwItemData;
    const WCHAR *dwTypeData;
    uint32_t cch;
    void *hbmpItem;
} MENUITEMINFOW;
typedef struct { uint32_t id, type, state; WCHAR text[260]; } ITEM;
typedef struct { int used, count; ITEM items[64]; } MENU;

#define MIIM_STATE 0x1
#define MIIM_ID 0x2
#define MIIM_TYPE 0x10
#define MIIM_STRING 0x40
#define MIIM_FTYPE 0x100
#define MFT_SEPARATOR 0x800
#define MF_BYPOSITION 0x400

static MENU menus[16];

uint32_t DragQueryFileW(const void *hDrop, uint32_t iFile, WCHAR *buf, uint32_t cch)
{
    const DROPFILES *df = hDrop;
    const char *p = (const char *)hDrop + df->pFiles;
    uint32_t i;
    for (i = 0;; i++) {
        size_t n = 0;
        if (df->fWide) while (((const WCHAR *)p)[n]) n++;
        else n = strlen(p);
        if (n == 0) break;
        if (i == iFile) {
            if (!buf) return (uint32_t)n;
            if (cch == 0) return 0;
            if (n > cch - 1) n = cch - 1;
            for (size_t k = 0; k < n; k++) buf[k] = df->fWide ? ((const WCHAR *)p)[k] : (unsigned char)p[k];
            buf[n] = 0;
            return (uint32_t)n;
        }
        p += (n + 1) * (df->fWide ? 2 : 1);
    }
    return iFile == 0xFFFFFFFFu ? i : 0;
}

static MENU *menu(uint32_t h) { return h >= 1 && h <= 16 && menus[h - 1].used ? &menus[h - 1] : NULL; }

static int find(MENU *m, uint32_t item, int byPosition)
{
    if (byPosition) return item < (uint32_t)m->count ? (int)item : -1;
    for (int i = 0; i < m->count; i++) if (m->items[i].id == item) return i;
    return -1;
}

uint32_t CreatePopupMenu(void)
{
    for (int i = 0; i < 16; i++)
        if (!menus[i].used) { menus[i].used = 1; menus[i].count = 0; return (uint32_t)i + 1; }
    return 0;
}

int DestroyMenu(uint32_t h)
{
    MENU *m = menu(h);
    if (!m) return 0;
    m->used = 0;
    return 1;
}

int GetMenuItemCount(uint32_t h)
{
    MENU *m = menu(h);
    return m ? m->count : -1;
}

int InsertMenuItemW(uint32_t h, uint32_t item, int byPosition, const MENUITEMINFOW *mii)
{
    MENU *m = menu(h);
    if (!m || !mii || m->count == 64) return 0;
    int at = find(m, item, byPosition);
    if (at < 0) {
        if (!byPosition) return 0;
        at = m->count;
    }
    memmove(&m->items[at + 1], &m->items[at], (size_t)(m->count - at) * sizeof(ITEM));
    ITEM *it = &m->items[at];
    memset(it, 0, sizeof *it);
    if (mii->fMask & MIIM_ID) it->id = mii->wID;
    if (mii->fMask & MIIM_STATE) it->state = mii->fState;
    if (mii->fMask & (MIIM_TYPE | MIIM_FTYPE)) it->type = mii->fType;
    if ((mii->fMask & (MIIM_TYPE | MIIM_STRING)) && !(it->type & MFT_SEPARATOR) && mii->dwTypeData)
        for (int k = 0; k < 259 && mii->dwTypeData[k]; k++) it->text[k] = mii->dwTypeData[k];
    m->count++;
    return 1;
}

int GetMenuStringW(uint32_t h, uint32_t item, WCHAR *buf, int cchMax, uint32_t flags)
{
    MENU *m = menu(h);
    int i = m ? find(m, item, (flags & MF_BYPOSITION) != 0) : -1, n = 0;
    if (i < 0) return 0;
    while (m->items[i].text[n]) n++;
    if (!buf || cchMax <= 0) return n;
    if (n > cchMax - 1) n = cchMax - 1;
    memcpy(buf, m->items[i].text, (size_t)n * sizeof(WCHAR));
    buf[n] = 0;
    return n;
}

uint32_t GetMenuItemID(uint32_t h, int pos)
{
    MENU *m = menu(h);
    if (!m || pos < 0 || pos >= m->count) return 0xFFFFFFFFu;
    return m->items[pos].type & MFT_SEPARATOR ? 0 : m->items[pos].id;
}
