/*
 * Stand-in for the Windows libraries (user32, shcore, kernel32, gdi32) that the program calls
 * through DllImport. Windows DLLs can't be had under Mono on Linux, so each function that the
 * program reaches answers here as Windows does in the plain case: 96 DPI, one monitor, success
 * codes, no rich edit library. EnumFontFamiliesEx really enumerates the installed font
 * families (through fontconfig) so that the program's font table is filled.
 * Mapped in by the dllmap entries of the program's App.config.
 */
#include <stdint.h>
#include <string.h>
#include <fontconfig/fontconfig.h>

typedef int32_t BOOL;
typedef void *HANDLE;
typedef struct { int32_t x, y; } POINT;

/* user32 */
BOOL SystemParametersInfo(uint32_t action, uint32_t param, BOOL *pv, uint32_t winini) { if (pv) *pv = 0; return 1; }
intptr_t SendMessage(HANDLE h, int32_t msg, intptr_t w, intptr_t l) { return 0; }
void mouse_event(int32_t flags, int32_t dx, int32_t dy, int32_t buttons, int32_t extra) { }
uint32_t GetDpiForWindow(HANDLE h) { return 96; }
int32_t GetSystemMetricsForDpi(int32_t index, uint32_t dpi) { return index == 2 ? 17 : 0; } /* SM_CXVSCROLL */
int32_t GetScrollPos(HANDLE h, int32_t bar) { return 0; }
int32_t SetScrollPos(HANDLE h, int32_t bar, int32_t pos, BOOL redraw) { return 0; }
BOOL PostMessageA(HANDLE h, int32_t msg, int32_t w, int32_t l) { return 1; }
BOOL ShowScrollBar(HANDLE h, int32_t bar, BOOL show) { return 1; }
BOOL GetCaretPos(POINT *p) { if (p) { p->x = 0; p->y = 0; } return 1; }
BOOL CreateCaret(HANDLE h, HANDLE bmp, int32_t w, int32_t hgt) { return 1; }
BOOL ShowCaret(HANDLE h) { return 1; }
BOOL DestroyCaret(void) { return 1; }
BOOL SetCaretPos(int32_t x, int32_t y) { return 1; }
HANDLE FindWindowEx(HANDLE parent, HANDLE after, const void *cls, const void *win) { return 0; }
HANDLE FindWindowExW(HANDLE parent, HANDLE after, const void *cls, const void *win) { return 0; }
HANDLE BeginPaint(HANDLE h, void *ps) { return 0; }
BOOL EndPaint(HANDLE h, void *ps) { return 1; }
int32_t GetUpdateRgn(HANDLE h, HANDLE rgn, BOOL erase) { return 1; } /* NULLREGION */
HANDLE MonitorFromPoint(POINT pt, uint32_t flags) { return (HANDLE)1; }
HANDLE MonitorFromWindow(HANDLE h, uint32_t flags) { return (HANDLE)1; }
BOOL RegisterTouchWindow(HANDLE h, uint32_t flags) { return 1; }
BOOL UnregisterTouchWindow(HANDLE h) { return 1; }
BOOL GetTouchInputInfo(HANDLE h, int32_t n, void *inputs, int32_t size) { return 0; }
BOOL CloseTouchInputHandle(HANDLE h) { return 1; }

/* shcore */
int32_t GetDpiForMonitor(HANDLE mon, int32_t type, uint32_t *x, uint32_t *y) { if (x) *x = 96; if (y) *y = 96; return 0; }

/* kernel32: no rich edit library is installed; IsWow64Process2: not emulated */
HANDLE LoadLibrary(const void *name) { return 0; }
HANDLE LoadLibraryW(const void *name) { return 0; }
BOOL IsWow64Process2(HANDLE p, uint16_t *pm, uint16_t *nm) { if (pm) *pm = 0; if (nm) *nm = 0x8664; return 1; }

/* gdi32 */
int32_t SelectClipRgn(HANDLE dc, HANDLE rgn) { return 1; }
BOOL DeleteObject(HANDLE o) { return 1; }
HANDLE CreateRectRgn(int32_t x1, int32_t y1, int32_t x2, int32_t y2) { return (HANDLE)1; }
HANDLE CreateSolidBrush(int32_t color) { return (HANDLE)1; }
int32_t SetBkColor(HANDLE dc, int32_t color) { return 0xFFFFFF; }
int32_t SetTextColor(HANDLE dc, int32_t color) { return 0; }
HANDLE SelectObject(HANDLE dc, HANDLE obj) { return (HANDLE)1; }
/* No outline metrics can be had for a font here: 0 leaves the font unclassified (PAN_ANY). */
uint32_t GetOutlineTextMetricsW(HANDLE dc, uint32_t size, void *buffer) { return 0; }

/* EnumFontFamiliesExW with the Unicode LOGFONTW / ENUMLOGFONTEXW / NEWTEXTMETRICW layouts. */
typedef struct {
    int32_t lfHeight, lfWidth, lfEscapement, lfOrientation, lfWeight;
    uint8_t lfItalic, lfUnderline, lfStrikeOut, lfCharSet, lfOutPrecision, lfClipPrecision, lfQuality, lfPitchAndFamily;
    uint16_t lfFaceName[32];
} LOGFONTW;
typedef struct { LOGFONTW elfLogFont; uint16_t elfFullName[64]; uint16_t elfStyle[32]; uint16_t elfScript[32]; } ENUMLOGFONTEXW;
typedef struct {
    int32_t tmHeight, tmAscent, tmDescent, tmInternalLeading, tmExternalLeading, tmAveCharWidth,
            tmMaxCharWidth, tmWeight, tmOverhang, tmDigitizedAspectX, tmDigitizedAspectY;
    uint16_t tmFirstChar, tmLastChar, tmDefaultChar, tmBreakChar;
    uint8_t tmItalic, tmUnderlined, tmStruckOut, tmPitchAndFamily, tmCharSet;
    uint32_t ntmFlags, ntmSizeEM, ntmCellHeight, ntmAvgWidth;
    uint32_t fontsig[6];
} NEWTEXTMETRICEXW;
typedef int32_t (*FONTENUMPROCW)(ENUMLOGFONTEXW *, NEWTEXTMETRICEXW *, uint32_t, intptr_t);

enum { SYMBOL_CHARSET = 2, FIXED_PITCH = 1, VARIABLE_PITCH = 2, FF_ROMAN = 0x10, FF_SWISS = 0x20, FF_MODERN = 0x30,
       TRUETYPE_FONTTYPE = 4 };

static void utf8_to_utf16(const char *s, uint16_t *out, int max)
{
    int n = 0;
    const unsigned char *p = (const unsigned char *)s;
    while (*p && n < max - 1) {
        uint32_t c = *p++;
        if (c >= 0xF0) { c = (c & 7) << 18; c |= (*p++ & 0x3F) << 12; c |= (*p++ & 0x3F) << 6; c |= *p++ & 0x3F; }
        else if (c >= 0xE0) { c = (c & 0xF) << 12; c |= (*p++ & 0x3F) << 6; c |= *p++ & 0x3F; }
        else if (c >= 0xC0) { c = (c & 0x1F) << 6; c |= *p++ & 0x3F; }
        out[n++] = c > 0xFFFF ? '?' : (uint16_t)c;
    }
    out[n] = 0;
}

/* Calls proc once for each installed font family of the asked character set (0: every family,
 * 2: the symbol fonts), as Windows does for an empty face name. */
int32_t EnumFontFamiliesExW(HANDLE dc, LOGFONTW *lf, FONTENUMPROCW proc, intptr_t lparam, uint32_t flags)
{
    int32_t result = 1;
    if (!FcInit()) return 1;
    FcPattern *pat = FcPatternCreate();
    FcObjectSet *os = FcObjectSetBuild(FC_FAMILY, FC_SPACING, FC_SYMBOL, (char *)0);
    FcFontSet *fs = FcFontList(0, pat, os);
    for (int i = 0; fs && i < fs->nfont && result; i++) {
        FcChar8 *family;
        int spacing = FC_PROPORTIONAL;
        FcBool symbol = FcFalse;
        if (FcPatternGetString(fs->fonts[i], FC_FAMILY, 0, &family) != FcResultMatch) continue;
        FcPatternGetInteger(fs->fonts[i], FC_SPACING, 0, &spacing);
        FcPatternGetBool(fs->fonts[i], FC_SYMBOL, 0, &symbol);
        if (lf && lf->lfCharSet == SYMBOL_CHARSET && !symbol) continue;
        ENUMLOGFONTEXW elf;
        NEWTEXTMETRICEXW tm;
        memset(&elf, 0, sizeof elf);
        memset(&tm, 0, sizeof tm);
        utf8_to_utf16((const char *)family, elf.elfLogFont.lfFaceName, 32);
        utf8_to_utf16((const char *)family, elf.elfFullName, 64);
        uint8_t pitch;
        if (spacing == FC_MONO || spacing == FC_CHARCELL) pitch = FIXED_PITCH | FF_MODERN;
        else if (strstr((const char *)family, "Serif") && !strstr((const char *)family, "Sans")) pitch = VARIABLE_PITCH | FF_ROMAN;
        else pitch = VARIABLE_PITCH | FF_SWISS;
        elf.elfLogFont.lfPitchAndFamily = pitch;
        elf.elfLogFont.lfCharSet = symbol ? SYMBOL_CHARSET : 0;
        elf.elfLogFont.lfWeight = 400;
        tm.tmPitchAndFamily = pitch;
        tm.tmCharSet = elf.elfLogFont.lfCharSet;
        tm.tmWeight = 400;
        result = proc(&elf, &tm, TRUETYPE_FONTTYPE, lparam);
    }
    if (fs) FcFontSetDestroy(fs);
    FcObjectSetDestroy(os);
    FcPatternDestroy(pat);
    return result;
}
