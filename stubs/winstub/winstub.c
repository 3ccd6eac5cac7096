/*
 * Stand-in for the Windows DLLs that the program calls through Declare and DllImport
 * (gdi32, user32, kernel32, shell32, uxtheme, wininet, atmlib), for running it under Mono on Linux.
 * Only the functions that the built code calls are here, with the signatures its declarations give.
 * - Fonts are answered by fontconfig, so they are true of this machine: EnumFontFamilies(Ex)A lists
 *   what fontconfig lists, and, as Windows loads every registered font when a session starts, the
 *   font files that the registry's Fonts key names by their full path (Mono's registry, read from
 *   MONO_REGISTRY_PATH); a Type 1 font that a TrueType or OpenType twin stands for is left out, as
 *   Windows lists only the registered format. Add/RemoveFontResource(Ex)A and ...ExW add and take away font
 *   files for this process, any loaded one, with paths compared without case as Windows does.
 *   GetGlyphIndicesW and GetFontUnicodeRanges read the selected font's character map.
 * - Text drawn on a DC that Graphics.GetHdc handed out (Mono's is libgdiplus's own Graphics) goes
 *   through libgdiplus, with the face, size, style and colour selected into the DC. Other drawing and
 *   windows are a renderer this machine lacks: those calls draw nothing and answer plainly
 *   (handles that are not zero, text extents from the font's height).
 * - InternetGetConnectedState answers from WINSTUB_CONNECTION (lan, modem, proxy or offline; lan
 *   when unset). ShellExecuteEx runs "winstub-open VERB FILE [PARAMETERS]" found on PATH.
 * Mapped by <dllmap> entries in App.config; built by App.vbproj with gcc.
 * Mono passes every string of these declarations as UTF-8, the ...W ones too (a Declare's ByVal
 * String is a VBByRefStr), and copies it back by the string's length in bytes: see vb_string.
 */
#include <fontconfig/fontconfig.h>
#include <fontconfig/fcfreetype.h>
#include <ft2build.h>
#include FT_FREETYPE_H
#include FT_TRUETYPE_TABLES_H
#include <dlfcn.h>
#include <pthread.h>
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>
#include <errno.h>
#include <fcntl.h>
#include <sys/stat.h>
#include <sys/wait.h>

typedef struct {
    int32_t lfHeight, lfWidth, lfEscapement, lfOrientation, lfWeight;
    uint8_t lfItalic, lfUnderline, lfStrikeOut, lfCharSet, lfOutPrecision, lfClipPrecision,
            lfQuality, lfPitchAndFamily;
    char lfFaceName[32];
} LOGFONTA;

typedef struct {
    LOGFONTA elfLogFont;
    char elfFullName[64], elfStyle[32], elfScript[32];
} ENUMLOGFONTEXA;

typedef struct {
    int32_t tmHeight, tmAscent, tmDescent, tmInternalLeading, tmExternalLeading, tmAveCharWidth,
            tmMaxCharWidth, tmWeight, tmOverhang, tmDigitizedAspectX, tmDigitizedAspectY;
    uint8_t tmFirstChar, tmLastChar, tmDefaultChar, tmBreakChar, tmItalic, tmUnderlined,
            tmStruckOut, tmPitchAndFamily, tmCharSet;
    uint32_t ntmFlags, ntmSizeEM, ntmCellHeight, ntmAvgWidth;
    uint32_t fsUsb[4], fsCsb[2];
} NEWTEXTMETRICEXA;

typedef struct { int32_t left, top, right, bottom; } RECT;

typedef int (*FONTENUMPROC)(const ENUMLOGFONTEXA *, const NEWTEXTMETRICEXA *, int, intptr_t);

static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;

/* ---------- character sets: a font is in a Windows charset when it maps its sample characters */

static const struct { int cs; const char *script; uint32_t csb; FcChar32 a, b; } charsets[] = {
    {0, "Western", 1u << 0, 0x41, 0xE9},          {238, "Central European", 1u << 1, 0x150, 0x141},
    {204, "Cyrillic", 1u << 2, 0x416, 0x44F},     {161, "Greek", 1u << 3, 0x3A9, 0x3B1},
    {162, "Turkish", 1u << 4, 0x11F, 0x130},      {177, "Hebrew", 1u << 5, 0x5D0, 0x5D0},
    {178, "Arabic", 1u << 6, 0x639, 0x639},       {186, "Baltic", 1u << 7, 0x100, 0x173},
    {163, "Vietnamese", 1u << 8, 0x1B0, 0x20AB},  {222, "Thai", 1u << 16, 0xE01, 0xE01},
    {128, "Japanese", 1u << 17, 0x3042, 0x4E00},  {134, "CHINESE_GB2312", 1u << 18, 0x4E2D, 0x56FD},
    {129, "Hangul", 1u << 19, 0xAC00, 0xAC00},    {136, "CHINESE_BIG5", 1u << 20, 0x4E2D, 0x570B},
};
#define NCHARSETS (int)(sizeof charsets / sizeof charsets[0])
#define SYMBOL_BIT (1u << 31)

/* ---------- the fonts fontconfig lists, cached until a font file is added or removed */

typedef struct {
    char face[32], full[64], style[32], file[1024];
    int index, weight, italic, mono, type, ntmflags, family;
    uint32_t csb; /* code-page bits, as in FONTSIGNATURE.fsCsb[0] */
} Entry;

typedef struct { Entry *e; int n, refs; } Cache;
static Cache *cache;

static void copy_utf8(char *dst, const char *src, size_t size) {
    size_t n = strlen(src);
    if (n >= size) { n = size - 1; while (n > 0 && ((unsigned char)src[n] & 0xC0) == 0x80) n--; }
    memcpy(dst, src, n);
    dst[n] = 0;
}

/* ---------- the font files loaded for this session beside fontconfig's own: the registry's and
   those added since */

typedef struct { char *path; int count; } Added;
static Added added[512];
static int nadded, session, font_changes;

static int find(const Added *list, int n, const char *path) { /* n when it is not there */
    int i;
    for (i = 0; i < n && strcasecmp(list[i].path, path); i++) ;
    return i;
}

static void to_unix_path(const char *in, char *out, size_t size) {
    const char *bar = strrchr(in, '|'); /* a Type 1 font comes as "metric|font" */
    copy_utf8(out, bar ? bar + 1 : in, size);
    for (char *p = out; *p; p++) if (*p == '\\') *p = '/';
}

/* The file of fontconfig's own list (not an added one) that path names, whatever its case; NULL if none. */
static const char *system_file(const char *path) {
    FcFontSet *fs = FcConfigGetFonts(NULL, FcSetSystem);
    FcChar8 *s;
    for (int i = 0; fs && i < fs->nfont; i++)
        if (FcPatternGetString(fs->fonts[i], FC_FILE, 0, &s) == FcResultMatch && !strcasecmp((char *)s, path)) return (char *)s;
    return NULL;
}

/* Takes the fonts of a file (whatever its case) out of fontconfig's own list, so that none of fontconfig's
   users (the enumeration here, its matching, libgdiplus' text renderer) offers them again; the number
   taken. Under lock. */
static int forget(const char *path) {
    FcFontSet *fs = FcConfigGetFonts(NULL, FcSetSystem);
    FcChar8 *s;
    int n = 0;
    for (int i = 0; fs && i < fs->nfont; i++)
        if (FcPatternGetString(fs->fonts[i], FC_FILE, 0, &s) == FcResultMatch && !strcasecmp((char *)s, path)) {
            FcPatternDestroy(fs->fonts[i]);
            memmove(fs->fonts + i, fs->fonts + i + 1, (fs->nfont - i - 1) * sizeof *fs->fonts);
            fs->nfont--; i--; n++;
        }
    return n;
}

/* Loads the font files that the registry's Fonts key names by a full path, once, as Windows does
   when a session starts (a bare file name is in the font folder, which fontconfig reads). Mono keeps
   the key's values in values.xml, each string value's text on the line that ends it. Under lock. */
static void session_start(void) {
    const char *base = getenv("MONO_REGISTRY_PATH");
    char name[1024], line[2048], path[1024];
    if (session) return;
    session = 1;
    FcInit();
    snprintf(name, sizeof name, "%s/LocalMachine/software/microsoft/windows nt/currentversion/fonts/values.xml",
             base && *base ? base : "/etc/mono/registry");
    FILE *in = fopen(name, "r");
    while (in && fgets(line, sizeof line, in)) {
        char *v = strstr(line, "type=\"string\">"), *end = v ? strstr(v, "</value>") : NULL, *o = line;
        if (!end) continue;
        static const char *ent[][2] = {{"&amp;", "&"}, {"&lt;", "<"}, {"&gt;", ">"}, {"&quot;", "\""}, {"&apos;", "'"}};
        for (char *t = v + 14; t < end; ) { /* the XML text, unescaped in place */
            size_t k = 0;
            while (k < 5 && strncmp(t, ent[k][0], strlen(ent[k][0]))) k++;
            if (k < 5) { *o++ = ent[k][1][0]; t += strlen(ent[k][0]); } else *o++ = *t++;
        }
        *o = 0;
        to_unix_path(line, path, sizeof path);
        if (path[0] != '/' || access(path, R_OK) || system_file(path) || find(added, nadded, path) < nadded || nadded == 512) continue;
        if (FcConfigAppFontAddFile(NULL, (FcChar8 *)path)) { added[nadded].path = strdup(path); added[nadded++].count = 1; font_changes++; }
    }
    if (in) fclose(in);
}

/* Fontconfig lists the typographic name first and the legacy (GDI) one after it: take the last English one. */
static const char *pick(FcPattern *p, const char *obj, const char *langobj) {
    FcChar8 *s, *lang, *best = NULL;
    for (int i = 0; FcPatternGetString(p, obj, i, &s) == FcResultMatch; i++) {
        if (!best) best = s;
        if (FcPatternGetString(p, langobj, i, &lang) == FcResultMatch && strncmp((char *)lang, "en", 2) == 0) best = s;
    }
    return best ? (const char *)best : "";
}

static int entry_cmp(const void *a, const void *b) {
    const Entry *x = a, *y = b;
    int c = strcasecmp(x->face, y->face);
    if (c) return c;
    if (x->italic != y->italic) return x->italic - y->italic;
    if (x->weight != y->weight) return abs(x->weight - 400) - abs(y->weight - 400);
    return strcmp(x->full, y->full);
}

/* GDI's family bits from the OS/2 table: the PANOSE kind and serif style, else the IBM family class.
   *symbol tells whether the font's own encoding is font-specific (a Windows symbol character map, a
   PostScript font's custom built-in encoding, or the OS/2 symbol code page): GDI's SYMBOL_CHARSET. */
static int os2_family(FT_Library lib, const char *file, int index, int *symbol) {
    FT_Face f; int fam = 0;
    *symbol = 0;
    if (!lib || FT_New_Face(lib, file, index, &f)) return 0;
    TT_OS2 *os2 = FT_Get_Sfnt_Table(f, FT_SFNT_OS2);
    for (int i = 0; i < f->num_charmaps; i++)
        if (f->charmaps[i]->encoding == FT_ENCODING_MS_SYMBOL || f->charmaps[i]->encoding == FT_ENCODING_ADOBE_CUSTOM) *symbol = 1;
    if (os2 && os2->version != 0xFFFF && (os2->ulCodePageRange1 & SYMBOL_BIT)) *symbol = 1;
    if (os2) {
        int kind = os2->panose[0], serif = os2->panose[1], cls = os2->sFamilyClass >> 8;
        if (kind == 2 && serif >= 2) fam = serif >= 11 && serif <= 13 ? 0x20 /* FF_SWISS */ : 0x10 /* FF_ROMAN */;
        else if (kind == 3 || cls == 10) fam = 0x40; /* FF_SCRIPT */
        else if (kind == 4 || kind == 5 || cls == 9 || cls == 12) fam = 0x50; /* FF_DECORATIVE */
        else if (cls >= 1 && cls <= 7) fam = 0x10;
        else if (cls == 8) fam = 0x20;
    }
    FT_Done_Face(f);
    return fam;
}

static Cache *cache_get(void) {
    pthread_mutex_lock(&lock);
    if (!cache) {
        session_start();
        FcPattern *pat = FcPatternCreate();
        FcObjectSet *os = FcObjectSetBuild(FC_FAMILY, FC_FAMILYLANG, FC_STYLE, FC_STYLELANG, FC_FULLNAME,
            FC_FULLNAMELANG, FC_WEIGHT, FC_SLANT, FC_SPACING, FC_FONTFORMAT, FC_FILE, FC_INDEX,
            FC_CHARSET, FC_CAPABILITY, (char *)0);
        FcFontSet *fs = FcFontList(NULL, pat, os);
        Cache *c = calloc(1, sizeof *c);
        FT_Library lib = NULL;
        FT_Init_FreeType(&lib);
        c->e = calloc(fs ? fs->nfont + 1 : 1, sizeof(Entry));
        for (int i = 0; fs && i < fs->nfont; i++) {
            FcPattern *p = fs->fonts[i];
            Entry *e = &c->e[c->n];
            FcChar8 *s; FcCharSet *set = NULL; int v; double w = FC_WEIGHT_REGULAR;
            copy_utf8(e->face, pick(p, FC_FAMILY, FC_FAMILYLANG), sizeof e->face);
            if (!e->face[0]) continue;
            copy_utf8(e->style, pick(p, FC_STYLE, FC_STYLELANG), sizeof e->style);
            const char *full = pick(p, FC_FULLNAME, FC_FULLNAMELANG);
            if (*full) copy_utf8(e->full, full, sizeof e->full);
            else { char buf[128]; snprintf(buf, sizeof buf, "%s %s", e->face, e->style); copy_utf8(e->full, buf, sizeof e->full); }
            if (FcPatternGetString(p, FC_FILE, 0, &s) == FcResultMatch) copy_utf8(e->file, (char *)s, sizeof e->file);
            if (FcPatternGetInteger(p, FC_INDEX, 0, &v) == FcResultMatch) e->index = v;
            FcPatternGetDouble(p, FC_WEIGHT, 0, &w);
            e->weight = FcWeightToOpenType((int)w);
            e->italic = FcPatternGetInteger(p, FC_SLANT, 0, &v) == FcResultMatch && v != FC_SLANT_ROMAN;
            e->mono = FcPatternGetInteger(p, FC_SPACING, 0, &v) == FcResultMatch && v >= FC_MONO;
            int symbol;
            e->family = os2_family(lib, e->file, e->index, &symbol);
            if (e->mono) e->family = 0x30; /* FF_MODERN */
            const char *fmt = FcPatternGetString(p, FC_FONTFORMAT, 0, &s) == FcResultMatch ? (char *)s : "";
            /* raster 1, device 2, TrueType 4; NTM_TT_OPENTYPE 0x40000, NTM_PS_OPENTYPE 0x20000, NTM_TYPE1 0x100000 */
            if (!strcmp(fmt, "TrueType")) {
                e->type = 4;
                if (FcPatternGetString(p, FC_CAPABILITY, 0, &s) == FcResultMatch && strstr((char *)s, "otlayout")) e->ntmflags |= 0x40000;
            } else if (!strcmp(fmt, "CFF")) { e->type = 2; e->ntmflags |= 0x20000; }
            else if (!strcmp(fmt, "Type 1")) { e->type = 2; e->ntmflags |= 0x100000; }
            else e->type = 1;
            e->ntmflags |= e->italic ? 0x01 : 0;
            e->ntmflags |= e->weight >= 600 ? 0x20 : 0;
            if (!e->italic && e->weight < 600) e->ntmflags |= 0x40;
            if (!symbol && FcPatternGetCharSet(p, FC_CHARSET, 0, &set) == FcResultMatch)
                for (int k = 0; k < NCHARSETS; k++)
                    if (FcCharSetHasChar(set, charsets[k].a) && FcCharSetHasChar(set, charsets[k].b)) e->csb |= charsets[k].csb;
            if (!e->csb) e->csb = SYMBOL_BIT;
            c->n++;
        }
        int n = 0; /* a Type 1 font whose style a TrueType or OpenType font of its face gives is left out */
        for (int i = 0; i < c->n; i++) {
            int twin = 0;
            for (int j = 0; j < c->n && (c->e[i].ntmflags & 0x100000) && !twin; j++)
                twin = !(c->e[j].ntmflags & 0x100000) && !strcasecmp(c->e[j].face, c->e[i].face) && !strcasecmp(c->e[j].style, c->e[i].style);
            if (!twin) c->e[n++] = c->e[i];
        }
        c->n = n;
        qsort(c->e, c->n, sizeof(Entry), entry_cmp);
        n = 0; /* the same style in two files or folders is listed once */
        for (int i = 0; i < c->n; i++)
            if (!n || strcasecmp(c->e[n - 1].face, c->e[i].face) || strcmp(c->e[n - 1].full, c->e[i].full) ||
                c->e[n - 1].weight != c->e[i].weight || c->e[n - 1].italic != c->e[i].italic)
                c->e[n++] = c->e[i];
        c->n = n;
        if (lib) FT_Done_FreeType(lib);
        if (fs) FcFontSetDestroy(fs);
        FcObjectSetDestroy(os);
        FcPatternDestroy(pat);
        cache = c;
        c->refs = 1;
    }
    Cache *c = cache;
    c->refs++;
    pthread_mutex_unlock(&lock);
    return c;
}

static void cache_put(Cache *c) {
    pthread_mutex_lock(&lock);
    if (--c->refs == 0) { free(c->e); free(c); }
    pthread_mutex_unlock(&lock);
}

static void cache_drop(void) { /* under lock */
    font_changes++;
    if (cache && --cache->refs == 0) { free(cache->e); free(cache); }
    cache = NULL;
}

static int charset_index(int cs) {
    for (int k = 0; k < NCHARSETS; k++) if (charsets[k].cs == cs) return k;
    return -1;
}

static int call_back(const Entry *e, int cs, FONTENUMPROC proc, intptr_t lParam) {
    ENUMLOGFONTEXA lf; NEWTEXTMETRICEXA tm;
    memset(&lf, 0, sizeof lf); memset(&tm, 0, sizeof tm);
    int k = charset_index(cs);
    int height = 16, avg = e->mono ? 10 : 7;
    lf.elfLogFont.lfHeight = height;
    lf.elfLogFont.lfWidth = avg;
    lf.elfLogFont.lfWeight = e->weight;
    lf.elfLogFont.lfItalic = e->italic ? 255 : 0;
    lf.elfLogFont.lfCharSet = (uint8_t)cs;
    lf.elfLogFont.lfOutPrecision = e->type == 1 ? 1 : 3;
    lf.elfLogFont.lfClipPrecision = 2;
    lf.elfLogFont.lfQuality = 1;
    /* low bits: 1 fixed, 2 variable pitch; high nibble the family (FF_MODERN 0x30 for monospaced faces) */
    lf.elfLogFont.lfPitchAndFamily = (e->mono ? 1 : 2) | e->family;
    copy_utf8(lf.elfLogFont.lfFaceName, e->face, 32);
    copy_utf8(lf.elfFullName, e->full, 64);
    copy_utf8(lf.elfStyle, e->style, 32);
    copy_utf8(lf.elfScript, k >= 0 ? charsets[k].script : "Symbol", 32);
    tm.tmHeight = height; tm.tmAscent = height * 4 / 5; tm.tmDescent = height - tm.tmAscent;
    tm.tmInternalLeading = height / 8; tm.tmAveCharWidth = avg; tm.tmMaxCharWidth = avg * 2;
    tm.tmWeight = e->weight; tm.tmDigitizedAspectX = tm.tmDigitizedAspectY = 96;
    tm.tmFirstChar = 0x20; tm.tmLastChar = 0xFF; tm.tmDefaultChar = 0x1F; tm.tmBreakChar = 0x20;
    tm.tmItalic = lf.elfLogFont.lfItalic; tm.tmCharSet = (uint8_t)cs;
    /* in TEXTMETRIC the low bit set means variable pitch; 4 TrueType, 2 vector, 8 device */
    tm.tmPitchAndFamily = (e->mono ? 0 : 1) | e->family | (e->type == 4 ? 6 : e->type == 2 ? 0x0A : 0);
    tm.ntmFlags = e->ntmflags; tm.ntmSizeEM = 2048; tm.ntmCellHeight = height; tm.ntmAvgWidth = avg;
    tm.fsCsb[0] = e->csb;
    return proc(&lf, &tm, e->type, lParam);
}

static int wanted(const Entry *e, int cs, int csfilter) {
    if (csfilter != 1 && csfilter != cs) return 0;
    int k = charset_index(cs);
    return k >= 0 ? (e->csb & charsets[k].csb) != 0 : cs == 2 && (e->csb & SYMBOL_BIT);
}

/* Windows rules: no face name gives one entry a face and charset; a face (or full) name gives
   every style of it; charset 1 (DEFAULT_CHARSET) takes every charset, another only that one.
   The result is the callback's last answer, 0 when nothing matched. */
static int enum_fonts(const char *face, int csfilter, int each_charset, FONTENUMPROC proc, intptr_t lParam) {
    Cache *c = cache_get();
    int ret = 0, stop = 0;
    for (int i = 0; i < c->n && !stop; i++) {
        const Entry *e = &c->e[i];
        if (face && *face) {
            if (strcasecmp(e->face, face) && strcasecmp(e->full, face)) continue;
        } else if (i > 0 && !strcasecmp(c->e[i - 1].face, e->face)) continue; /* the first (regular) style stands for its face */
        int sent = 0;
        for (int k = 0; k <= NCHARSETS && !stop; k++) {
            int cs = k < NCHARSETS ? charsets[k].cs : 2;
            if (!wanted(e, cs, csfilter) || (sent && !each_charset)) continue;
            ret = call_back(e, cs, proc, lParam);
            sent = 1;
            if (ret == 0) stop = 1;
        }
    }
    cache_put(c);
    return ret;
}

int EnumFontFamiliesExA(void *hdc, LOGFONTA *lf, FONTENUMPROC proc, int lParam, int flags) {
    char face[33];
    memcpy(face, lf->lfFaceName, 32); face[32] = 0;
    return enum_fonts(face, lf->lfCharSet, 1, proc, lParam);
}

int EnumFontFamiliesA(void *hdc, const char *family, FONTENUMPROC proc, int lParam) {
    return enum_fonts(family, 1, 0, proc, lParam);
}

/* ---------- adding and removing font files for this process */

int AddFontResourceExA(const char *file, int fl, void *pdv) {
    char path[1024]; int count = 0;
    if (!file) return 0;
    to_unix_path(file, path, sizeof path);
    FcInit();
    count = (int)FcFreeTypeQueryAll((FcChar8 *)path, -1, NULL, NULL, NULL);
    if (count == 0) return 0;
    pthread_mutex_lock(&lock);
    session_start();
    if (FcConfigAppFontAddFile(NULL, (FcChar8 *)path)) { /* one that fontconfig forgot comes back as an added one */
        int i = find(added, nadded, path);
        if (i == nadded && nadded < 512) added[nadded++].path = strdup(path);
        if (i < nadded) added[i].count++;
        cache_drop();
    } else count = 0;
    pthread_mutex_unlock(&lock);
    return count;
}

/* Takes away any loaded font file: an added one when it was added as often as it is removed, else one
   of fontconfig's list, which fontconfig then forgets. */
int RemoveFontResourceExA(const char *file, int fl, void *pdv) {
    char path[1024]; int ok = 1;
    if (!file) return 0;
    to_unix_path(file, path, sizeof path);
    pthread_mutex_lock(&lock);
    session_start();
    int i = find(added, nadded, path);
    if (i < nadded) {
        if (--added[i].count == 0) { /* fontconfig clears application fonts only all at once */
            free(added[i].path);
            added[i] = added[--nadded];
            FcConfigAppFontClear(NULL);
            for (int j = 0; j < nadded; j++) FcConfigAppFontAddFile(NULL, (FcChar8 *)added[j].path);
        }
    } else ok = forget(path) > 0;
    if (ok) cache_drop();
    pthread_mutex_unlock(&lock);
    return ok;
}

int AddFontResourceA(const char *file) { return AddFontResourceExA(file, 0, NULL); }
int AddFontResourceExW(const char *file, int fl, void *pdv) { return AddFontResourceExA(file, fl, pdv); }
int RemoveFontResourceExW(const char *file, int fl, void *pdv) { return RemoveFontResourceExA(file, fl, pdv); }
int RemoveFontResourceA(const char *file) { return RemoveFontResourceExA(file, 0, NULL); }

/* ---------- fonts, device contexts and the font selected into each */

typedef struct { int used; LOGFONTA lf; FT_Face face; char *file; } Font;
#define NFONTS 4096
#define FONT_BASE 0x4000
static Font fonts[NFONTS];
static FT_Library ft;

typedef struct { intptr_t hdc; int font, align, color, bkmode, bkcolor, saved; } DC;
#define NDCS 256
static DC dcs[NDCS];
static int ndc_next, next_dc = 0x1000, next_rgn = 0x2000;

static int new_graphics(void *hdc);

static DC *dc_of(void *hdc) { /* under lock; the oldest entry gives way when the table is full */
    DC *d = NULL;
    for (int i = 0; i < NDCS && !d; i++) if (dcs[i].hdc == (intptr_t)hdc) d = &dcs[i];
    if (!new_graphics(hdc) && d) return d;
    if (!d) d = &dcs[ndc_next++ % NDCS];
    memset(d, 0, sizeof *d);
    d->hdc = (intptr_t)hdc; d->bkmode = 2; d->bkcolor = 0xFFFFFF;
    return d;
}

static Font *font_of(int h) {
    int i = h - FONT_BASE;
    return i >= 0 && i < NFONTS && fonts[i].used ? &fonts[i] : NULL;
}

int CreateFontIndirectA(const LOGFONTA *lf) {
    pthread_mutex_lock(&lock);
    int h = 0;
    for (int i = 0; i < NFONTS; i++)
        if (!fonts[i].used) { fonts[i].used = 1; fonts[i].lf = *lf; fonts[i].face = NULL; h = FONT_BASE + i; break; }
    pthread_mutex_unlock(&lock);
    return h;
}

int SelectObject(void *hdc, int obj) {
    pthread_mutex_lock(&lock);
    DC *d = dc_of(hdc);
    int old = d->font;
    if (font_of(obj)) d->font = obj;
    pthread_mutex_unlock(&lock);
    return old ? old : obj; /* a DC starts with a stock font; give the caller something to select back */
}

int DeleteObject(int obj) {
    pthread_mutex_lock(&lock);
    Font *f = font_of(obj);
    if (f) {
        if (f->face) FT_Done_Face(f->face);
        free(f->file);
        memset(f, 0, sizeof *f);
        for (int i = 0; i < NDCS; i++) if (dcs[i].font == obj) dcs[i].font = 0;
    }
    pthread_mutex_unlock(&lock);
    return 1;
}

/* The face that fontconfig matches to the LOGFONT of the DC's font, opened once per font; a file of
   fontconfig's list that is gone is forgotten and the next match answers. Under lock. */
static FT_Face face_of(void *hdc) {
    Font *f = font_of(dc_of(hdc)->font);
    LOGFONTA lf;
    if (f && f->face) return f->face;
    memset(&lf, 0, sizeof lf);
    if (f) lf = f->lf;
    char name[33]; memcpy(name, lf.lfFaceName, 32); name[32] = 0;
    FcInit();
    FcPattern *p = FcPatternCreate(), *m;
    FcResult r;
    if (*name) FcPatternAddString(p, FC_FAMILY, (FcChar8 *)name);
    FcPatternAddInteger(p, FC_WEIGHT, FcWeightFromOpenType(lf.lfWeight ? lf.lfWeight : 400));
    FcPatternAddInteger(p, FC_SLANT, lf.lfItalic ? FC_SLANT_ITALIC : FC_SLANT_ROMAN);
    FcConfigSubstitute(NULL, p, FcMatchPattern);
    FcDefaultSubstitute(p);
    FT_Face face = NULL;
    FcChar8 *file; int index = 0, gone;
    do {
        m = FcFontMatch(NULL, p, &r);
        gone = 0;
        if (m && FcPatternGetString(m, FC_FILE, 0, &file) == FcResultMatch) {
            FcPatternGetInteger(m, FC_INDEX, 0, &index);
            if (!ft) FT_Init_FreeType(&ft);
            if (FT_New_Face(ft, (char *)file, index, &face)) { face = NULL; gone = access((char *)file, F_OK) && forget((char *)file); }
            if (gone) cache_drop();
            if (f && face) f->file = strdup((char *)file);
        }
        if (m) FcPatternDestroy(m);
    } while (gone);
    FcPatternDestroy(p);
    if (f) f->face = face;
    return face;
}

/* Reads the next character of UTF-8 text; 0 at its end. */
static uint32_t utf8_next(const unsigned char **p) {
    const unsigned char *s = *p;
    uint32_t c = *s;
    int n = c < 0x80 ? 0 : c >= 0xF0 ? 3 : c >= 0xE0 ? 2 : c >= 0xC0 ? 1 : 0;
    if (!c) return 0;
    if (n) c &= 0x3F >> n;
    for (s++; n > 0 && (*s & 0xC0) == 0x80; n--) c = (c << 6) | (*s++ & 0x3F);
    *p = s;
    return c;
}

/* Mono copies a VBByRefStr back by decoding as many bytes as the string has UTF-16 units, and
   throws when that cuts a character: end the text before the first character that would be cut.
   Returns the number of UTF-16 units in the text. */
static int vb_string(char *text) {
    const unsigned char *p = (const unsigned char *)text;
    int units = 0, cut = -1;
    while (*p) {
        const unsigned char *start = p;
        units += utf8_next(&p) > 0xFFFF ? 2 : 1;
        if (cut < 0 && p - (const unsigned char *)text > units) cut = (int)(start - (const unsigned char *)text);
    }
    if (cut >= 0 && cut < units) text[cut] = 0;
    return units;
}

/* Writes one 16-bit glyph index a character; a missing one is 0xFFFF with GGI_MARK_NONEXISTING_GLYPHS (1), else 0. */
int GetGlyphIndicesW(void *hdc, char *s, int c, uint16_t *gi, unsigned fl) {
    if (!s || !gi) return -1;
    const unsigned char *p = (const unsigned char *)s;
    pthread_mutex_lock(&lock);
    FT_Face face = face_of(hdc);
    for (int i = 0; i < c; i++) {
        uint32_t ch = utf8_next(&p);
        unsigned g = face && ch ? FT_Get_Char_Index(face, ch) : 0;
        gi[i] = g ? (uint16_t)g : (fl & 1) ? 0xFFFF : 0;
    }
    pthread_mutex_unlock(&lock);
    vb_string(s);
    return face ? c : -1;
}

/* GLYPHSET: cbThis, flAccel, cGlyphsSupported, cRanges, then WCRANGE {wcLow, cGlyphs} a range. */
uint32_t GetFontUnicodeRanges(void *hdc, uint8_t *gs) {
    pthread_mutex_lock(&lock);
    FT_Face face = face_of(hdc);
    FcCharSet *set = face ? FcFreeTypeCharSet(face, NULL) : NULL;
    uint32_t nranges = 0, total = 0, low = 0, run = 0;
    for (uint32_t ch = 0; ch <= 0x10000; ch++) {
        int has = ch < 0x10000 && set && FcCharSetHasChar(set, ch);
        if (has) { if (!run) low = ch; run++; total++; continue; }
        if (run) {
            if (gs) { uint16_t w[2] = {(uint16_t)low, (uint16_t)run}; memcpy(gs + 16 + nranges * 4, w, 4); }
            nranges++; run = 0;
        }
    }
    if (set) FcCharSetDestroy(set);
    pthread_mutex_unlock(&lock);
    uint32_t size = 16 + 4 * (nranges ? nranges : 1);
    if (gs) { uint32_t h[4] = {size, 0, total, nranges}; memcpy(gs, h, 16); }
    return face ? size : 0;
}

/* ---------- drawing: nothing is drawn; the DC keeps the state that the calls ask back */

static int dc_swap(void *hdc, int which, int v) {
    pthread_mutex_lock(&lock);
    DC *d = dc_of(hdc);
    int *f = which == 0 ? &d->align : which == 1 ? &d->color : which == 2 ? &d->bkmode : &d->saved;
    int old = *f;
    *f = which == 3 ? old + 1 : v;
    pthread_mutex_unlock(&lock);
    return which == 3 ? old + 1 : old;
}

int SetTextAlign(void *hdc, int flags) { return dc_swap(hdc, 0, flags); }
int SetTextColor(void *hdc, int color) { return dc_swap(hdc, 1, color); }
int SetBkMode(void *hdc, int mode) { return dc_swap(hdc, 2, mode); }
intptr_t SaveDC(void *hdc) { return dc_swap(hdc, 3, 0); }
int RestoreDC(void *hdc, int level) { return 1; }
intptr_t CreateRectRgn(int x1, int y1, int x2, int y2) { return __sync_add_and_fetch(&next_rgn, 1); }
long SelectClipRgn(void *hdc, void *rgn) { return 2; /* SIMPLEREGION */ }

/* libgdiplus: GdipGetDC gives the Graphics itself as the DC and marks it busy until GdipReleaseDC. */
typedef struct { float x, y, w, h; } RectF;
int GdipGetDC(void *g, void **hdc);
int GdipReleaseDC(void *g, void *hdc);
int GdipCreateFontFamilyFromName(const uint16_t *name, void *collection, void **family);
int GdipDeleteFontFamily(void *family);
int GdipCreateFont(void *family, float size, int style, int unit, void **font);
int GdipDeleteFont(void *font);
int GdipCreateSolidFill(uint32_t argb, void **brush);
int GdipDeleteBrush(void *brush);
int GdipCreateStringFormat(int flags, int language, void **format);
int GdipSetStringFormatAlign(void *format, int align);
int GdipDeleteStringFormat(void *format);
int GdipDrawString(void *g, const uint16_t *s, int n, void *font, const RectF *rc, void *format, void *brush);
int GdipMeasureString(void *g, const uint16_t *s, int n, void *font, const RectF *rc, void *format, RectF *box, int *fitted, int *lines);
int GdipSaveGraphics(void *g, unsigned *state);
int GdipRestoreGraphics(void *g, unsigned state);
int GdipResetWorldTransform(void *g);
int GdipSetPageUnit(void *g, int unit);
int GdipSetPageScale(void *g, float scale);
int GdipGetDpiX(void *g, float *dpi);
int GdipSetStringFormatHotkeyPrefix(void *format, int prefix);
int GdipGetTextContrast(void *g, unsigned *contrast);
int GdipSetTextContrast(void *g, unsigned contrast);
int GdipNewInstalledFontCollection(void **collection);

/* The handles made here (GetDC, GetWindowDC) are small numbers; a Graphics is a pointer. */
static int is_graphics(void *hdc) { return (uintptr_t)hdc > 0xFFFF && (uintptr_t)hdc > (uintptr_t)next_dc; }

/* A DC that Graphics.GetHdc hands out starts with the default state, as on Windows. libgdiplus hands
   out the Graphics itself, and a new Graphics may stand where a freed one stood: the DC state of a
   Graphics is kept here under a mark in its text contrast (which libgdiplus keeps and draws nothing
   with), and a Graphics without the mark is a new one, now marked. Under lock. */
#define DC_MARK 5
static int new_graphics(void *g) {
    unsigned contrast = DC_MARK;
    void *hdc = g;
    if (!is_graphics(g) || GdipReleaseDC(g, hdc)) return 0; /* a busy Graphics answers nothing else */
    if (!GdipGetTextContrast(g, &contrast) && contrast != DC_MARK) GdipSetTextContrast(g, DC_MARK);
    GdipGetDC(g, &hdc);
    return contrast != DC_MARK;
}

/* Writes the first n UTF-16 units of UTF-8 text (all when n < 0) to w; returns their number. */
static int to_utf16(const char *text, int n, uint16_t *w) {
    const unsigned char *p = (const unsigned char *)text;
    int units = 0;
    for (uint32_t c; (n < 0 || units < n) && (c = utf8_next(&p)); )
        if (c > 0xFFFF) { w[units++] = 0xD800 + ((c - 0x10000) >> 10); w[units++] = 0xDC00 + ((c - 0x10000) & 0x3FF); }
        else w[units++] = c;
    w[units] = 0;
    return units;
}

/* Draws text in rc (align 0 near, 1 centre, 2 far; flags a StringFormat's), or measures it into box.
   A DC's coordinates are device pixels from the page's corner, so the Graphics' transform and page
   unit are set aside meanwhile for Display, which is a pixel on a screen and 1/100 inch on a printer
   (a dpi above the screen's 96): there the text's place and size are scaled by 72/dpi, as libgdiplus'
   printer pages take a text's units as points (and ignore the page scale, and clip to a layout
   rectangle where the text is not, so there it clips not).
   A positive lfHeight is the cell height (the OS/2 table's win ascent and descent), a negative one
   the character (em) height. prefix is a StringFormat's HotkeyPrefix.
   libgdiplus keeps the face it first found for a name, and the text renderer (Pango) of its installed
   font collection the fonts it first listed: after a font file is added or removed here, that
   renderer is told so, and an added file's face is asked for by its name without blanks and in lower
   case, which fontconfig takes for the same family and which the program's first asking can't have
   fixed to another face. */
static int gdip_text(void *hdc, const char *text, int n, RectF rc, int align, int flags, int prefix, RectF *box) {
    static int seen;
    uint16_t name[64], *w = malloc((strlen(text) + 1) * 2 * sizeof *w);
    void *family = NULL, *font = NULL, *brush = NULL, *format = NULL, *g = hdc;
    pthread_mutex_lock(&lock);
    DC *d = dc_of(hdc);
    Font *f = font_of(d->font);
    FT_Face face = face_of(hdc);
    LOGFONTA lf;
    memset(&lf, 0, sizeof lf);
    if (f) lf = f->lf;
    char face_name[33]; memcpy(face_name, lf.lfFaceName, 32); face_name[32] = 0;
    uint32_t argb = 0xFF000000 | (d->color & 0xFF) << 16 | (d->color & 0xFF00) | (d->color >> 16 & 0xFF);
    TT_OS2 *os2 = face ? FT_Get_Sfnt_Table(face, FT_SFNT_OS2) : NULL;
    if (f && f->file && find(added, nadded, f->file) < nadded) {
        char *o = face_name;
        for (char *c = face_name; *c; c++) if (*c != ' ') *o++ = *c >= 'A' && *c <= 'Z' ? *c + 32 : *c;
        *o = 0;
    }
    if (seen != font_changes) {
        /* libgdiplus 6's installed collection: {font set, config, Pango font map} */
        void **installed = NULL, *pango = dlopen("libpangoft2-1.0.so.0", RTLD_LAZY | RTLD_NOLOAD);
        void (*changed)(void *) = pango ? (void (*)(void *))dlsym(pango, "pango_fc_font_map_config_changed") : NULL;
        if (changed && GdipNewInstalledFontCollection((void **)&installed) == 0 && installed && installed[2]) changed(installed[2]);
        seen = font_changes;
    }
    float em = lf.lfHeight ? abs(lf.lfHeight) : 16;
    if (lf.lfHeight > 0 && os2 && os2->usWinAscent + os2->usWinDescent)
        em = em * face->units_per_EM / (os2->usWinAscent + os2->usWinDescent);
    pthread_mutex_unlock(&lock);
    int units = to_utf16(text, n, w);
    GdipReleaseDC(g, hdc);
    unsigned state = 0;
    float dpi = 96;
    GdipGetDpiX(g, &dpi);
    GdipSaveGraphics(g, &state);
    GdipResetWorldTransform(g);
    GdipSetPageUnit(g, 1 /* UnitDisplay */);
    GdipSetPageScale(g, 1);
    float k = dpi > 96 ? 72 / dpi : 1;
    RectF at = {rc.x * k, rc.y * k, rc.w * k, rc.h * k};
    to_utf16(face_name, -1, name);
    if (GdipCreateFontFamilyFromName(name, NULL, &family) && face && face->family_name) {
        to_utf16(face->family_name, 63, name);
        GdipCreateFontFamilyFromName(name, NULL, &family);
    }
    int style = (lf.lfWeight >= 600) | (lf.lfItalic ? 2 : 0) | (lf.lfUnderline ? 4 : 0) | (lf.lfStrikeOut ? 8 : 0);
    if (family) GdipCreateFont(family, em * k, style, 0 /* UnitWorld */, &font);
    GdipCreateStringFormat(k < 1 ? flags | 0x4000 /* NoClip */ : flags, 0, &format);
    GdipSetStringFormatAlign(format, align);
    GdipSetStringFormatHotkeyPrefix(format, prefix);
    GdipCreateSolidFill(argb, &brush);
    int ok = font && !(box ? GdipMeasureString(g, w, units, font, &at, format, box, NULL, NULL)
                           : GdipDrawString(g, w, units, font, &at, format, brush));
    if (ok && box) { box->x /= k; box->y /= k; box->w /= k; box->h /= k; }
    if (brush) GdipDeleteBrush(brush);
    if (format) GdipDeleteStringFormat(format);
    if (font) GdipDeleteFont(font);
    if (family) GdipDeleteFontFamily(family);
    GdipRestoreGraphics(g, state);
    GdipGetDC(g, &g);
    free(w);
    return ok;
}

/* x is the text's left, centre (TA_CENTER) or right (TA_RIGHT) as the DC's alignment says; y its top. */
int TextOutW(void *hdc, int x, int y, char *s, int n) {
    if (!s) return 1;
    if (is_graphics(hdc)) {
        pthread_mutex_lock(&lock);
        int h = dc_of(hdc)->align & 6;
        pthread_mutex_unlock(&lock);
        RectF rc = {h == 6 ? x - 4096 : h == 2 ? x - 8192 : x, y, 8192, 8192};
        gdip_text(hdc, s, n, rc, h == 6 ? 1 : h == 2 ? 2 : 0, 0x1000 /* NoWrap */, 0, NULL);
    }
    vb_string(s);
    return 1;
}
int DeleteDC(int hdc) { return 1; }
int ReleaseDC(void *hwnd, void *hdc) { return 1; }
/* Mono's Bitmap.GetHicon hands out a libgdiplus copy of the bitmap as the icon; this frees it. */
int GdipDisposeImage(void *image);
int DestroyIcon(void *hicon) { return hicon && GdipDisposeImage(hicon) == 0; }

intptr_t GetWindowDC(void *hwnd) { return __sync_add_and_fetch(&next_dc, 1); }
intptr_t GetDC(void *hwnd) { return __sync_add_and_fetch(&next_dc, 1); }

/* Extents from the selected font's height: a line is |lfHeight| (16 without a font), a character half that. */
int DrawTextW(void *hdc, char *text, int n, RECT *rc, unsigned fmt) {
    if (text && rc && is_graphics(hdc)) { /* DT_CENTER 1, DT_RIGHT 2, DT_WORDBREAK 0x10, DT_CALCRECT 0x400 */
        RectF r = {rc->left, rc->top, fmt & 0x10 ? rc->right - rc->left : 8192, 8192}, box = {0, 0, 0, 0};
        int align = fmt & 1 ? 1 : fmt & 2 ? 2 : 0, flags = fmt & 0x10 ? 0 : 0x1000;
        /* "&" marks the next character as a prefix and "&&" stands for "&", unless DT_NOPREFIX (0x800);
           DT_HIDEPREFIX (0x100000) draws no underline: HotkeyPrefix Show 1, Hide 2, None 0 */
        int prefix = fmt & 0x800 ? 0 : fmt & 0x100000 ? 2 : 1;
        gdip_text(hdc, text, n, r, align, flags, prefix, &box);
        if (fmt & 0x400) { rc->right = rc->left + (int)(box.w + 0.99f); rc->bottom = rc->top + (int)(box.h + 0.99f); }
        else { /* drawn in rc, where centred or right-aligned text is placed, clipped unless DT_NOCLIP (0x100) */
            r.h = rc->bottom - rc->top;
            if (rc->right > rc->left) r.w = rc->right - rc->left;
            gdip_text(hdc, text, n, r, align, fmt & 0x100 ? flags | 0x4000 : flags, prefix, NULL);
        }
        vb_string(text);
        return (int)(box.h + 0.99f);
    }
    pthread_mutex_lock(&lock);
    Font *f = font_of(dc_of(hdc)->font);
    int line = f && f->lf.lfHeight ? abs(f->lf.lfHeight) : 16;
    pthread_mutex_unlock(&lock);
    int cw = line / 2 > 0 ? line / 2 : 1;
    const unsigned char *p = (const unsigned char *)(text ? text : "");
    int width = rc ? rc->right - rc->left : 0, perline = (fmt & 0x10) && width >= cw ? width / cw : 1 << 30;
    int lines = 0, col = 0, widest = 0;
    for (int i = 0; ; i++) {
        uint32_t ch = n < 0 || i < n ? utf8_next(&p) : 0;
        if (!ch || ch == '\n' || col == perline) {
            if (col > widest) widest = col;
            lines++;
            if (!ch) break;
            col = ch != '\n' && ch != '\r';
        } else if (ch != '\r') col++;
    }
    if (text) vb_string(text);
    if (fmt & 0x20) lines = 1; /* DT_SINGLELINE */
    if (rc && (fmt & 0x400)) { rc->right = rc->left + widest * cw; rc->bottom = rc->top + lines * line; } /* DT_CALCRECT */
    return lines * line;
}

/* ---------- windows and messages: no window of this host answers, so a message gets 0 */

intptr_t SendMessage(void *hwnd, int msg, intptr_t wparam, void *lparam) { return 0; }
intptr_t SendMessageTimeoutA(void *hwnd, int msg, void *wparam, void *lparam, int flags, int timeout, intptr_t *result) { return 1; }

/* US layout: the character a virtual key gives, shifted when the Shift entry (16) is down. */
int ToAsciiEx(int vk, int scan, const uint8_t *state, uint8_t *out, int flags, int hkl) {
    static const char oem[] = ";=,-./`", oems[] = ":+<_>?~", br[] = "[\\]'", brs[] = "{|}\"";
    int shift = state && (state[16] & 0x80);
    int ch = 0;
    if (vk >= 'A' && vk <= 'Z') ch = shift ? vk : vk + 32;
    else if (vk >= '0' && vk <= '9') ch = shift ? ")!@#$%^&*("[vk - '0'] : vk;
    else if (vk >= 0xBA && vk <= 0xC0) ch = shift ? oems[vk - 0xBA] : oem[vk - 0xBA];
    else if (vk >= 0xDB && vk <= 0xDE) ch = shift ? brs[vk - 0xDB] : br[vk - 0xDB];
    else if (vk == 0x20) ch = ' ';
    else if (vk >= 0x60 && vk <= 0x69) ch = '0' + vk - 0x60;
    if (!ch) return 0;
    if (out) out[0] = (uint8_t)ch;
    return 1;
}

/* US layout scan codes (set 1) of the keys ToAsciiEx knows: MAPVK_VK_TO_VSC (0) and MAPVK_VSC_TO_VK (1). */
static const uint8_t us_scan[][2] = {
    {'1', 0x02}, {'2', 0x03}, {'3', 0x04}, {'4', 0x05}, {'5', 0x06}, {'6', 0x07}, {'7', 0x08}, {'8', 0x09},
    {'9', 0x0A}, {'0', 0x0B}, {0xBD, 0x0C}, {0xBB, 0x0D}, {'Q', 0x10}, {'W', 0x11}, {'E', 0x12}, {'R', 0x13},
    {'T', 0x14}, {'Y', 0x15}, {'U', 0x16}, {'I', 0x17}, {'O', 0x18}, {'P', 0x19}, {0xDB, 0x1A}, {0xDD, 0x1B},
    {'A', 0x1E}, {'S', 0x1F}, {'D', 0x20}, {'F', 0x21}, {'G', 0x22}, {'H', 0x23}, {'J', 0x24}, {'K', 0x25},
    {'L', 0x26}, {0xBA, 0x27}, {0xDE, 0x28}, {0xC0, 0x29}, {0xDC, 0x2B}, {'Z', 0x2C}, {'X', 0x2D}, {'C', 0x2E},
    {'V', 0x2F}, {'B', 0x30}, {'N', 0x31}, {'M', 0x32}, {0xBC, 0x33}, {0xBE, 0x34}, {0xBF, 0x35}, {0x20, 0x39},
};
int MapVirtualKeyEx(int code, int type, int hkl) {
    if (type != 0 && type != 1) return 0;
    for (size_t i = 0; i < sizeof us_scan / sizeof us_scan[0]; i++)
        if (us_scan[i][type] == code) return us_scan[i][!type];
    return 0;
}

/* The UTF-16 form of ToAsciiEx: the same US character, written to buff. */
int ToUnicodeEx(int vk, int scan, const uint8_t *state, uint16_t *buff, int size, int flags, int hkl) {
    uint8_t ch;
    if (size < 1 || ToAsciiEx(vk, scan, state, &ch, flags, hkl) != 1) return 0;
    if (buff) buff[0] = ch;
    return 1;
}

/* uxtheme: no theme engine here, so a control keeps its look; S_OK. */
int SetWindowTheme(void *hwnd, const uint16_t *app, const uint16_t *idlist) { return 0; }

/* ---------- kernel32: the locale of this machine, from LC_ALL / LANG */

int GetSystemDefaultLCID(void) {
    static const struct { const char *lang; int lcid; } map[] = {
        {"en_GB", 0x809}, {"en", 0x409}, {"de", 0x407}, {"fr", 0x40C}, {"es", 0xC0A}, {"it", 0x410},
        {"nl", 0x413}, {"pt_BR", 0x416}, {"pt", 0x816}, {"ja", 0x411}, {"zh_TW", 0x404}, {"zh", 0x804},
        {"ko", 0x412}, {"ru", 0x419}, {"pl", 0x415}, {"sv", 0x41D},
    };
    const char *l = getenv("LC_ALL");
    if (!l || !*l) l = getenv("LANG");
    for (size_t i = 0; l && i < sizeof map / sizeof map[0]; i++)
        if (!strncmp(l, map[i].lang, strlen(map[i].lang))) return map[i].lcid;
    return 0x409;
}

/* ---------- shell32 */

typedef struct {
    int cbSize, fMask;
    void *hwnd;
    const char *lpVerb, *lpFile, *lpParameters, *lpDirectory;
    int nShow;
    intptr_t hInstApp;
    void *lpIDList;
    const char *lpClass;
    void *hkeyClass;
    int dwHotKey;
    void *hIcon, *hProcess;
} SHELLEXECUTEINFOA;

/* The host opens it: "winstub-open VERB FILE [PARAMETERS]" runs detached; FALSE when it can't start. */
int ShellExecuteEx(SHELLEXECUTEINFOA *info) {
    int fd[2], err = 0;
    if (!info || !info->lpFile || pipe(fd)) return 0;
    fcntl(fd[1], F_SETFD, FD_CLOEXEC);
    pid_t pid = fork();
    if (pid == 0) {
        if (fork() == 0) {
            const char *argv[] = {"winstub-open", info->lpVerb ? info->lpVerb : "open", info->lpFile, info->lpParameters, NULL};
            if (info->lpDirectory && *info->lpDirectory && chdir(info->lpDirectory)) {}
            setsid();
            execvp(argv[0], (char **)argv);
            err = errno;
            if (write(fd[1], &err, sizeof err)) {}
            _exit(127);
        }
        _exit(0);
    }
    close(fd[1]);
    if (pid > 0) waitpid(pid, NULL, 0);
    int got = pid > 0 ? (int)read(fd[0], &err, sizeof err) : -1;
    close(fd[0]);
    info->hInstApp = got == 0 ? 42 : 2; /* above 32 is success, 2 is "file not found" */
    return got == 0;
}

/* CSIDL_FONTS (0x14): the user's font folder that fontconfig reads, made when it is missing. */
int SHGetFolderPath(void *owner, int folder, void *token, int flags, char *path) {
    const char *data = getenv("XDG_DATA_HOME"), *home = getenv("HOME");
    char buf[1024];
    if ((folder & 0xFF) != 0x14 || !path) return 0x80070057; /* E_INVALIDARG */
    if (data && *data) snprintf(buf, sizeof buf, "%s/fonts", data);
    else snprintf(buf, sizeof buf, "%s/.local/share/fonts", home ? home : "");
    for (char *p = buf + 1; *p; p++) if (*p == '/') { *p = 0; mkdir(buf, 0755); *p = '/'; }
    mkdir(buf, 0755);
    copy_utf8(path, buf, 260);
    return 0;
}

/* ---------- wininet: MODEM 1, LAN 2, PROXY 4, OFFLINE 0x20 */

int InternetGetConnectedState(int *flags, int reserved) {
    const char *s = getenv("WINSTUB_CONNECTION");
    int f = 2;
    if (s && !strcasecmp(s, "modem")) f = 1;
    else if (s && !strcasecmp(s, "proxy")) f = 4;
    else if (s && !strcasecmp(s, "offline")) f = 0x20;
    if (flags) *flags = f;
    return f != 0x20;
}

/* ---------- atmlib: Adobe Type Manager is not on this machine; Type 1 fonts come through fontconfig */

int ATMProperlyLoaded(void) { return 0; }
int ATMGetBuildStr(char **build) { return 0; }
