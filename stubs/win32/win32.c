/* Stand-in for the user32 and gdi32 entries that src/Designer/API.vb declares, for Mono on Linux.
 * Windows DLLs can't be had here. The GDI entries hand their drawing on to libgdiplus, the library
 * under Mono's System.Drawing: a memory DC draws onto a transparent ARGB bitmap, and a DC that is
 * not one of this library's own handles is the GpGraphics that Graphics.GetHdc returns, drawn on
 * through GdipCreateFromHDC. This library's own DCs, pens, brushes, fonts and bitmaps are small
 * numbers, because the code passes some of them through Integer; a bitmap handle that is not one
 * of them is a GpImage from Bitmap.GetHbitmap. Icons are not drawn: the code cuts their handles to
 * 32 bits. Window placement runs for real on X11 through this library's own display connection:
 * Mono gives each control an outer X window and an inner one, and a control's Handle is the inner
 * one. Mouse capture is only remembered: a pointer grab from this connection would take Mono's
 * events away.
 * Mono hands a Declare's String over as UTF-8 and copies it back by character count, which fails
 * on a multi-byte sequence; the text entries read the text, then turn each non-ASCII byte into '?'
 * so the copy-back succeeds. */
#include <stdlib.h>
#include <string.h>
#include <X11/Xlib.h>

typedef struct { int left, top, right, bottom; } RECT;
typedef struct { int x, y; } POINTAPI;
typedef struct { float x, y, width, height; } RectF;

/* The few libgdiplus entries used here (it ships no headers). */
typedef void GpGraphics, GpImage, GpPen, GpBrush, GpFont, GpFontFamily, GpStringFormat;
int GdipCreateFromHDC(void *hdc, GpGraphics **graphics);
int GdipGetImageGraphicsContext(GpImage *image, GpGraphics **graphics);
int GdipDeleteGraphics(GpGraphics *graphics);
int GdipSetSmoothingMode(GpGraphics *graphics, int mode);
int GdipSetInterpolationMode(GpGraphics *graphics, int mode);
int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, void *scan0, GpImage **bitmap);
int GdipDisposeImage(GpImage *image);
int GdipDrawImageRectRectI(GpGraphics *graphics, GpImage *image, int x, int y, int w, int h, int sx, int sy,
                           int sw, int sh, int unit, void *attributes, void *abort, void *data);
int GdipBitmapGetPixel(GpImage *bitmap, int x, int y, unsigned *argb);
int GdipBitmapSetPixel(GpImage *bitmap, int x, int y, unsigned argb);
int GdipCreatePen1(unsigned argb, float width, int unit, GpPen **pen);
int GdipDeletePen(GpPen *pen);
int GdipCreateSolidFill(unsigned argb, GpBrush **brush);
int GdipDeleteBrush(GpBrush *brush);
int GdipFillRectangleI(GpGraphics *graphics, GpBrush *brush, int x, int y, int w, int h);
int GdipDrawRectangleI(GpGraphics *graphics, GpPen *pen, int x, int y, int w, int h);
int GdipDrawLineI(GpGraphics *graphics, GpPen *pen, int x1, int y1, int x2, int y2);
int GdipCreateFontFamilyFromName(const unsigned short *name, void *collection, GpFontFamily **family);
int GdipGetGenericFontFamilySansSerif(GpFontFamily **family);
int GdipDeleteFontFamily(GpFontFamily *family);
int GdipCreateFont(GpFontFamily *family, float size, int style, int unit, GpFont **font);
int GdipDeleteFont(GpFont *font);
int GdipCreateStringFormat(int flags, int language, GpStringFormat **format);
int GdipSetStringFormatAlign(GpStringFormat *format, int align);
int GdipSetStringFormatLineAlign(GpStringFormat *format, int align);
int GdipDeleteStringFormat(GpStringFormat *format);
int GdipDrawString(GpGraphics *graphics, const unsigned short *text, int length, GpFont *font, const RectF *rect,
                   GpStringFormat *format, GpBrush *brush);

enum { FREE, DC, BITMAP, PEN, BRUSH, FONT };
enum { PIXEL = 2, ARGB32 = 0x26200A, SRCAND = 0x8800C6, SMOOTHING_NONE = 3, NEAREST_NEIGHBOR = 5,
       HIGH_QUALITY_BILINEAR = 6, NO_WRAP = 0x1000 };
/* Windows' 3-D colours: button highlight, 3-D light, button shadow and 3-D dark shadow. */
enum { HIGHLIGHT = 0xFFFFFFFF, LIGHT = 0xFFE3E3E3, SHADOW = 0xFFA0A0A0, DARK_SHADOW = 0xFF696969 };

/* One GDI object, with its GDI+ twin in gp: a DC's graphics on its bitmap, a bitmap's image, a
 * pen's pen (and colour), a brush's brush (none for NULL_BRUSH) or a font's font. A DC also holds
 * its selected objects by handle, its current position and its stretch mode. */
typedef struct {
    int kind, stock;
    void *gp;
    unsigned color;
    void *bitmap, *pen, *brush, *font;
    int x, y, stretch_mode;
} Object;

#define FIRST_HANDLE 0x100
#define HANDLES 4096
static Object objects[HANDLES];
static void *stock_pen, *stock_brush, *null_brush, *stock_font, *stock_bitmap;
static int capture = 0;
static Display *display;

static Object *own(void *handle, int kind) {
    long i = (long)handle - FIRST_HANDLE;
    if (i < 0 || i >= HANDLES || objects[i].kind == FREE) return NULL;
    return kind == FREE || objects[i].kind == kind ? &objects[i] : NULL;
}

static void *gp_of(void *handle) { Object *o = own(handle, FREE); return o ? o->gp : NULL; }

static void *new_object(int kind, void *gp, unsigned color) {
    int i;
    for (i = 0; i < HANDLES; i++)
        if (objects[i].kind == FREE) {
            Object blank = { kind, 0, gp, color };
            objects[i] = blank;
            return (void *)(long)(FIRST_HANDLE + i);
        }
    return NULL;
}

static void free_object(Object *o) {
    if (o->kind == DC && o->gp) GdipDeleteGraphics(o->gp);
    if (o->kind == BITMAP) GdipDisposeImage(o->gp);
    if (o->kind == PEN) GdipDeletePen(o->gp);
    if (o->kind == BRUSH && o->gp) GdipDeleteBrush(o->gp);
    if (o->kind == FONT) GdipDeleteFont(o->gp);
    o->kind = FREE;
}

/* A bitmap handle is an own bitmap or a GetHbitmap image. */
static GpImage *image_of(void *bitmap) { Object *o = own(bitmap, BITMAP); return o ? o->gp : bitmap; }

/* A Windows COLORREF (0x00BBGGRR) as an opaque GDI+ colour. */
static unsigned argb(int color) {
    return 0xFF000000u | (color & 0xFF) << 16 | (color & 0xFF00) | (color >> 16 & 0xFF);
}

/* Decodes UTF-8 into UTF-16, as far as the Basic Multilingual Plane. */
static unsigned short *utf16(const char *text, int *length) {
    const unsigned char *p = (const unsigned char *)(text ? text : "");
    unsigned short *out = calloc(strlen((const char *)p) + 1, sizeof *out);
    int n = 0;
    while (*p) {
        if (*p < 0x80) out[n++] = *p++;
        else if (*p >> 5 == 6 && p[1]) { out[n++] = (p[0] & 0x1F) << 6 | (p[1] & 0x3F); p += 2; }
        else if (*p >> 4 == 14 && p[1] && p[2]) { out[n++] = (p[0] & 0x0F) << 12 | (p[1] & 0x3F) << 6 | (p[2] & 0x3F); p += 3; }
        else p++;
    }
    *length = n;
    return out;
}

static void to_ascii(char *text) {
    for (; text && *text; text++)
        if ((unsigned char)*text > 127) *text = '?';
}

/* The graphics that draws on a memory DC's bitmap, made when first drawn on. */
static GpGraphics *dc_graphics(void *hdc, Object **dc) {
    *dc = own(hdc, DC);
    if (*dc && !(*dc)->gp && !GdipGetImageGraphicsContext(image_of((*dc)->bitmap), &(*dc)->gp))
        GdipSetSmoothingMode((*dc)->gp, SMOOTHING_NONE);
    return *dc ? (*dc)->gp : NULL;
}

static void fill(GpGraphics *g, unsigned color, int x, int y, int w, int h) {
    GpBrush *brush;
    if (GdipCreateSolidFill(color, &brush)) return;
    GdipFillRectangleI(g, brush, x, y, w, h);
    GdipDeleteBrush(brush);
}

void *CreateFontA(int height, int width, int escapement, int orientation, int weight, int italic,
                  int underline, int strikeout, int charset, int precision, int clip, int quality,
                  int family, char *face) {
    GpFontFamily *found = NULL;
    GpFont *font = NULL;
    int length, named;
    unsigned short *name = utf16(face, &length);
    named = !GdipCreateFontFamilyFromName(name, NULL, &found);
    if (named || !GdipGetGenericFontFamilySansSerif(&found))
        GdipCreateFont(found, height < 0 ? -height : height ? height : 12, weight >= 600, PIXEL, &font);
    if (named) GdipDeleteFontFamily(found);
    free(name);
    to_ascii(face);
    return font ? new_object(FONT, font, 0) : NULL;
}

void *CreatePen(int style, int width, int color) {
    GpPen *pen;
    return GdipCreatePen1(argb(color), width > 0 ? width : 1, PIXEL, &pen) ? NULL : new_object(PEN, pen, argb(color));
}

void *CreateSolidBrush(int color) {
    GpBrush *brush;
    return GdipCreateSolidFill(argb(color), &brush) ? NULL : new_object(BRUSH, brush, 0);
}

void *CreateCompatibleBitmap(void *hdc, int width, int height) {
    GpImage *bitmap;
    if (GdipCreateBitmapFromScan0(width > 0 ? width : 1, height > 0 ? height : 1, 0, ARGB32, NULL, &bitmap)) return NULL;
    return new_object(BITMAP, bitmap, 0);
}

static void *stock(void *handle) {
    if (handle) own(handle, FREE)->stock = 1;
    return handle;
}

/* What a new DC holds: a black 1-px pen, a white brush, a default font and a 1x1 bitmap. */
static void make_stock(void) {
    if (stock_pen) return;
    stock_pen = stock(CreatePen(0, 1, 0));
    stock_brush = stock(CreateSolidBrush(0xFFFFFF));
    null_brush = stock(new_object(BRUSH, NULL, 0));
    stock_font = stock(CreateFontA(-12, 0, 0, 0, 400, 0, 0, 0, 1, 0, 0, 0, 0, NULL));
    stock_bitmap = stock(CreateCompatibleBitmap(NULL, 1, 1));
}

void *GetStockObject(int index) {
    make_stock();
    return index == 5 ? null_brush : NULL;
}

void *CreateCompatibleDC(void *hdc) {
    Object *dc;
    void *handle;
    make_stock();
    handle = new_object(DC, NULL, 0);
    if (!(dc = own(handle, DC))) return NULL;
    dc->bitmap = stock_bitmap; dc->pen = stock_pen; dc->brush = stock_brush; dc->font = stock_font;
    dc->stretch_mode = 1;
    return handle;
}

/* Selects a pen, brush, font or bitmap (an own one or a GetHbitmap image) and returns the previous
 * one of its kind. */
void *SelectObject(void *hdc, void *object) {
    Object *dc = own(hdc, DC), *o = own(object, FREE);
    void *previous = NULL;
    if (!dc || !object) return NULL;
    switch (o ? o->kind : BITMAP) {
    case PEN: previous = dc->pen; dc->pen = object; break;
    case BRUSH: previous = dc->brush; dc->brush = object; break;
    case FONT: previous = dc->font; dc->font = object; break;
    case BITMAP:
        previous = dc->bitmap;
        if (object == previous) break;
        if (dc->gp) GdipDeleteGraphics(dc->gp);
        dc->gp = NULL;
        dc->bitmap = object;
    }
    return previous;
}

/* As on Windows, an object still selected into a DC is not deleted, nor is a stock object. */
int DeleteObject(void *object) {
    Object *o = own(object, FREE);
    int i;
    if (!object || (o && (o->stock || o->kind == DC))) return o && o->stock;
    for (i = 0; i < HANDLES; i++) {
        if (objects[i].kind != DC) continue;
        if (objects[i].bitmap == object || objects[i].pen == object || objects[i].brush == object ||
            objects[i].font == object) return 0;
    }
    if (o) free_object(o);
    else GdipDisposeImage(object);
    return 1;
}

int DeleteDC(void *hdc) {
    Object *dc = own(hdc, DC);
    if (!dc) return 0;
    free_object(dc);
    return 1;
}

/* With flags 0 (GR_GDIOBJECTS), the GDI objects in use: this library's own, stock ones aside. */
int GetGuiResources(void *process, int flags) {
    int i, count = 0;
    for (i = 0; i < HANDLES; i++) count += objects[i].kind != FREE && !objects[i].stock;
    return flags ? 0 : count;
}

/* Fills with the brush and outlines with the pen; right and bottom are exclusive. */
int Rectangle(void *hdc, int x1, int y1, int x2, int y2) {
    Object *dc;
    GpGraphics *g = dc_graphics(hdc, &dc);
    if (!g) return 0;
    if (gp_of(dc->brush)) GdipFillRectangleI(g, gp_of(dc->brush), x1, y1, x2 - x1, y2 - y1);
    GdipDrawRectangleI(g, gp_of(dc->pen), x1, y1, x2 - x1 - 1, y2 - y1 - 1);
    return 1;
}

int MoveToEx(void *hdc, int x, int y, POINTAPI *previous) {
    Object *dc = own(hdc, DC);
    if (!dc) return 0;
    if (previous) { previous->x = dc->x; previous->y = dc->y; }
    dc->x = x; dc->y = y;
    return 1;
}

/* A line with the pen from the current position, its last point left out. */
int LineTo(void *hdc, int x, int y) {
    Object *dc;
    GpGraphics *g = dc_graphics(hdc, &dc);
    int dx, dy, steps;
    if (!g) return 0;
    dx = x - dc->x; dy = y - dc->y;
    steps = abs(dx) > abs(dy) ? abs(dx) : abs(dy);
    if (steps == 1) fill(g, own(dc->pen, PEN)->color, dc->x, dc->y, 1, 1);
    else if (steps > 1)
        GdipDrawLineI(g, gp_of(dc->pen), dc->x, dc->y, dc->x + dx * (steps - 1) / steps, dc->y + dy * (steps - 1) / steps);
    dc->x = x; dc->y = y;
    return 1;
}

int SetPixelV(int hdc, int x, int y, int color) {
    Object *dc;
    GpGraphics *g = dc_graphics((void *)(long)hdc, &dc);
    if (g) fill(g, argb(color), x, y, 1, 1);
    return g != NULL;
}

/* A transparent copy of part of an image with its non-white pixels. */
static GpImage *without_white(GpImage *image, int sx, int sy, int sw, int sh) {
    GpImage *copy;
    unsigned color;
    int x, y;
    if (GdipCreateBitmapFromScan0(sw > 0 ? sw : 1, sh > 0 ? sh : 1, 0, ARGB32, NULL, &copy)) return NULL;
    for (y = 0; y < sh; y++)
        for (x = 0; x < sw; x++)
            if (!GdipBitmapGetPixel(image, sx + x, sy + y, &color) && (color & 0xFFFFFF) != 0xFFFFFF)
                GdipBitmapSetPixel(copy, x, y, color);
    return copy;
}

/* Draws part of a memory DC's bitmap onto a memory DC or a Graphics' HDC. SRCAND draws only the
 * source's non-white pixels; a source that is not a memory DC (the window's own picture, copied
 * first) is left out, as the memory DC starts transparent over it. */
static int blit(void *hdc, int x, int y, int w, int h, void *src, int sx, int sy, int sw, int sh, int rop, int mode) {
    Object *from = own(src, DC), *to;
    GpGraphics *g = dc_graphics(hdc, &to);
    GpImage *image, *copy = NULL;
    if (!from) return 1;
    if (!to && GdipCreateFromHDC(hdc, &g)) return 0;
    image = image_of(from->bitmap);
    if (rop == SRCAND && (copy = without_white(image, sx, sy, sw, sh))) {
        image = copy;
        sx = sy = 0;
    }
    GdipSetInterpolationMode(g, mode == 4 ? HIGH_QUALITY_BILINEAR : NEAREST_NEIGHBOR);
    GdipDrawImageRectRectI(g, image, x, y, w, h, sx, sy, sw, sh, PIXEL, NULL, NULL, NULL);
    if (copy) GdipDisposeImage(copy);
    if (!to) GdipDeleteGraphics(g);
    return 1;
}

int BitBlt(void *hdc, int x, int y, int w, int h, void *src, int sx, int sy, int rop) {
    return blit(hdc, x, y, w, h, src, sx, sy, w, h, rop, 0);
}

int StretchBlt(void *hdc, int x, int y, int w, int h, void *src, int sx, int sy, int sw, int sh, int rop) {
    Object *dc = own(hdc, DC);
    return blit(hdc, x, y, w, h, src, sx, sy, sw, sh, rop, dc ? dc->stretch_mode : 1);
}

int SetStretchBltMode(void *hdc, int mode) {
    Object *dc = own(hdc, DC);
    int previous;
    if (!dc) return 0;
    previous = dc->stretch_mode;
    dc->stretch_mode = mode;
    return previous;
}

int SetBkMode(void *hdc, int mode) { return 2; }

/* One ring of a 3-D frame: its top and left in one colour, its bottom and right in another. */
static void ring(GpGraphics *g, RECT *r, unsigned top_left, unsigned bottom_right) {
    fill(g, top_left, r->left, r->top, r->right - r->left, 1);
    fill(g, top_left, r->left, r->top, 1, r->bottom - r->top);
    fill(g, bottom_right, r->left, r->bottom - 1, r->right - r->left, 1);
    fill(g, bottom_right, r->right - 1, r->top, 1, r->bottom - r->top);
    r->left++; r->top++; r->right--; r->bottom--;
}

/* The outer ring (raised 1, sunken 2) outside the inner one (raised 4, sunken 8), all four sides. */
int DrawEdge(void *hdc, RECT *rect, int edge, int flags) {
    Object *dc;
    GpGraphics *g = dc_graphics(hdc, &dc);
    RECT r = *rect;
    if (!g) return 0;
    if (edge & 1) ring(g, &r, LIGHT, DARK_SHADOW);
    else if (edge & 2) ring(g, &r, SHADOW, HIGHLIGHT);
    if (edge & 4) ring(g, &r, HIGHLIGHT, SHADOW);
    else if (edge & 8) ring(g, &r, DARK_SHADOW, LIGHT);
    return 1;
}

int DrawIconEx(void *hdc, int x, int y, int icon, int w, int h, int step, int brush, int flags) { return 1; }

/* Black text in the DC's font: DT_CENTER, DT_RIGHT, and with DT_SINGLELINE, DT_VCENTER and
 * DT_BOTTOM. */
int DrawTextW(void *hdc, char *text, int count, RECT *rect, int format) {
    Object *dc;
    GpGraphics *g = dc_graphics(hdc, &dc);
    GpStringFormat *layout;
    GpBrush *black;
    RectF box = { rect->left, rect->top, rect->right - rect->left, rect->bottom - rect->top };
    int length;
    unsigned short *wide = utf16(text, &length);
    if (g && !GdipCreateStringFormat(format & 32 ? NO_WRAP : 0, 0, &layout)) {
        GdipSetStringFormatAlign(layout, format & 1 ? 1 : format & 2 ? 2 : 0);
        GdipSetStringFormatLineAlign(layout, !(format & 32) ? 0 : format & 4 ? 1 : format & 8 ? 2 : 0);
        if (!GdipCreateSolidFill(0xFF000000u, &black)) {
            GdipDrawString(g, wide, count >= 0 && count < length ? count : length, gp_of(dc->font), &box, layout, black);
            GdipDeleteBrush(black);
        }
        GdipDeleteStringFormat(layout);
    }
    free(wide);
    to_ascii(text);
    return rect->bottom - rect->top;
}

static int ignore_error(Display *d, XErrorEvent *e) { return 0; }

static Display *x_display(void) {
    if (!display) {
        display = XOpenDisplay(NULL);
        XSetErrorHandler(ignore_error);
    }
    return display;
}

/* The control's outer window: the X parent of its handle. */
static Window outer_window(int hwnd) {
    Window root, parent = 0, *children = NULL;
    unsigned int count;
    if (XQueryTree(x_display(), (Window)hwnd, &root, &parent, &children, &count) && children)
        XFree(children);
    return parent;
}

static int window_rect(Window w, RECT *rect) {
    XWindowAttributes attr;
    Window child;
    int x, y;
    if (!w || !XGetWindowAttributes(x_display(), w, &attr)) return 0;
    XTranslateCoordinates(display, w, attr.root, 0, 0, &x, &y, &child);
    rect->left = x; rect->top = y;
    rect->right = x + attr.width; rect->bottom = y + attr.height;
    return 1;
}

int SetRect(RECT *rect, int x1, int y1, int x2, int y2) {
    rect->left = x1; rect->top = y1; rect->right = x2; rect->bottom = y2;
    return 1;
}

int GetDeviceCaps(void *hdc, int index) { return index == 88 || index == 90 ? 96 : 0; }

int SetCapture(int hwnd) { int previous = capture; capture = hwnd; return previous; }
int GetCapture(void) { return capture; }
int ReleaseCapture(void) { capture = 0; return 1; }

int SetParent(int hwnd, int parent) {
    Window outer = outer_window(hwnd), old = 0, root, *children = NULL;
    unsigned int count;
    RECT rect;
    if (!outer) return 0;
    if (XQueryTree(display, outer, &root, &old, &children, &count) && children) XFree(children);
    window_rect(outer, &rect);
    XReparentWindow(display, outer, parent ? (Window)parent : root, rect.left, rect.top);
    XSync(display, False);
    return (int)old;
}

int SetWindowLongA(int hwnd, int index, int value) {
    XSetWindowAttributes attr;
    Window outer = outer_window(hwnd);
    if (index == -20 && (value & (0x8 | 0x80)) && outer) {
        attr.override_redirect = True;
        XChangeWindowAttributes(display, outer, CWOverrideRedirect, &attr);
        XSync(display, False);
    }
    return 0;
}

int GetWindowRect(int hwnd, RECT *rect) { return window_rect(outer_window(hwnd), rect); }

int GetClientRect(int hwnd, RECT *rect) {
    XWindowAttributes attr;
    if (!XGetWindowAttributes(x_display(), (Window)hwnd, &attr)) return 0;
    return SetRect(rect, 0, 0, attr.width, attr.height);
}

/* LB_GETITEMHEIGHT: the ItemHeight that FlatComboBox gives its list, and that Mono draws at. */
int SendMessageA(int hwnd, int message, int wparam, int *lparam) { return message == 0x1A1 ? 12 : 0; }

/* SM_CXVSCROLL: the width of a vertical scroll bar. */
int GetSystemMetrics(int index) { return index == 2 ? 17 : 0; }
