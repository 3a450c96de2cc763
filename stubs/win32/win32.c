/* Stand-in for the user32 and gdi32 entries that src/Designer/API.vb declares, for Mono on Linux.
 * Windows DLLs can't be had here. Drawing belongs to the renderer and is not rebuilt: the GDI
 * entries draw nothing, hand out small non-zero handles and report success. Window placement
 * runs for real on X11 through this library's own display connection: Mono gives each control an
 * outer X window and an inner one, and a control's Handle is the inner one. Mouse capture is only
 * remembered: a pointer grab from this connection would take Mono's events away.
 * Mono hands a Declare's String over as UTF-8 and copies it back by character count, which fails
 * on a multi-byte sequence; the text entries turn each non-ASCII byte into '?' so the copy-back
 * succeeds. */
#include <X11/Xlib.h>

typedef struct { int left, top, right, bottom; } RECT;
typedef struct { int x, y; } POINTAPI;

static long next_handle = 0x100;
static int capture = 0;
static Display *display;

static void *new_handle(void) { return (void *)++next_handle; }

static void to_ascii(char *text) {
    for (; text && *text; text++)
        if ((unsigned char)*text > 127) *text = '?';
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

void *CreateCompatibleDC(void *hdc) { return new_handle(); }
void *CreateCompatibleBitmap(void *hdc, int width, int height) { return new_handle(); }
void *SelectObject(void *hdc, void *object) { return new_handle(); }
int DeleteDC(void *hdc) { return 1; }
int DeleteObject(void *object) { return 1; }
void *CreatePen(int style, int width, int color) { return new_handle(); }
void *CreateSolidBrush(int color) { return new_handle(); }
void *GetStockObject(int index) { return new_handle(); }
int Rectangle(void *hdc, int x1, int y1, int x2, int y2) { return 1; }
int MoveToEx(void *hdc, int x, int y, POINTAPI *previous) { return 1; }
int LineTo(void *hdc, int x, int y) { return 1; }
int BitBlt(void *hdc, int x, int y, int w, int h, void *src, int sx, int sy, int rop) { return 1; }
int StretchBlt(void *hdc, int x, int y, int w, int h, void *src, int sx, int sy, int sw, int sh, int rop) { return 1; }
int SetStretchBltMode(void *hdc, int mode) { return 1; }
int SetBkMode(void *hdc, int mode) { return 2; }
int DrawEdge(void *hdc, RECT *rect, int edge, int flags) { return 1; }
int DrawIconEx(void *hdc, int x, int y, int icon, int w, int h, int step, int brush, int flags) { return 1; }
int SetPixelV(int hdc, int x, int y, int color) { return 1; }

void *CreateFontA(int height, int width, int escapement, int orientation, int weight, int italic,
                  int underline, int strikeout, int charset, int precision, int clip, int quality,
                  int family, char *face) {
    to_ascii(face);
    return new_handle();
}

int DrawTextW(void *hdc, char *text, int count, RECT *rect, int format) {
    to_ascii(text);
    return rect->bottom - rect->top;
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
