/* Stand-in for Windows' user32 window messaging, over Xlib: only the functions that
   CheckFriend and the Logger32 stand-in call. A window handle is an X window id; a message
   travels as the X ClientMessage that Mono's X11 driver dispatches as a posted message.
   On the first call it installs User32Hook.dll (beside this library) through Mono's
   embedding API, which puts a WM_SETTEXT text into the receiving control. */
#define _GNU_SOURCE
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <dlfcn.h>
#include <libgen.h>
#include <stdio.h>
#include <string.h>

#define WM_SETTEXT 12

void *mono_domain_get(void);
void *mono_domain_assembly_open(void *domain, const char *name);
void *mono_assembly_get_image(void *assembly);
void *mono_class_from_name(void *image, const char *name_space, const char *name);
void *mono_class_get_method_from_name(void *klass, const char *name, int param_count);
void *mono_runtime_invoke(void *method, void *obj, void **params, void **exc);

static Display *dpy;

static void install_hook(void)
{
    Dl_info info;
    char folder[4096], path[4096];
    void *exc = NULL, *assembly, *klass, *method;
    if (!dladdr((void *)install_hook, &info)) return;
    snprintf(folder, sizeof folder, "%s", info.dli_fname);
    snprintf(path, sizeof path, "%s/User32Hook.dll", dirname(folder));
    assembly = mono_domain_assembly_open(mono_domain_get(), path);
    if (!assembly) { fprintf(stderr, "user32: cannot open %s\n", path); return; }
    klass = mono_class_from_name(mono_assembly_get_image(assembly), "User32Hook", "MessageHook");
    method = klass ? mono_class_get_method_from_name(klass, "Install", 0) : NULL;
    if (method) mono_runtime_invoke(method, NULL, NULL, &exc);
}

static Display *display(void)
{
    if (!dpy) {
        dpy = XOpenDisplay(NULL);
        install_hook();
    }
    return dpy;
}

static Atom text_atom(void) { return XInternAtom(display(), "_USER32_WINDOW_TEXT", False); }

unsigned int RegisterWindowMessageA(const char *name)
{
    return 0xC000 | (XInternAtom(display(), name, False) & 0x3FFF);
}

/* The top-level window titled title; its first child is the Form's own handle. */
long FindWindowA(const char *class_name, const char *title)
{
    Window root, parent, *tops, *kids, found = 0;
    unsigned int ntops, nkids, i;
    XTextProperty name;
    if (!XQueryTree(display(), DefaultRootWindow(display()), &root, &parent, &tops, &ntops)) return 0;
    for (i = 0; i < ntops && !found; i++) {
        if (!XGetWMName(dpy, tops[i], &name)) continue;
        if (title && name.value && strcmp((char *)name.value, title) == 0
            && XQueryTree(dpy, tops[i], &root, &parent, &kids, &nkids)) {
            if (nkids) found = kids[0];
            if (kids) XFree(kids);
        }
        if (name.value) XFree(name.value);
    }
    if (tops) XFree(tops);
    return (long)found;
}

int PostMessageA(long hWnd, unsigned int msg, long wParam, long lParam)
{
    XEvent ev;
    memset(&ev, 0, sizeof ev);
    ev.xclient.type = ClientMessage;
    ev.xclient.window = hWnd;
    ev.xclient.message_type = XInternAtom(display(), "_SWF_PostMessageAtom", False);
    ev.xclient.format = 32;
    ev.xclient.data.l[0] = hWnd;
    ev.xclient.data.l[1] = msg;
    ev.xclient.data.l[2] = wParam;
    ev.xclient.data.l[3] = lParam;
    XSendEvent(dpy, hWnd, False, 0, &ev);
    XFlush(dpy);
    return 1;
}

/* WM_SETTEXT leaves its text as a property of hWnd for GetWindowTextA; every message is posted. */
long SendMessageA(long hWnd, unsigned int msg, long wParam, long lParam)
{
    if (!hWnd) return 0; /* no window: nothing is sent, as on Windows */
    if (msg == WM_SETTEXT)
        XChangeProperty(display(), hWnd, text_atom(), XInternAtom(display(), "UTF8_STRING", False), 8,
                        PropModeReplace, (unsigned char *)lParam, strlen((char *)lParam));
    PostMessageA(hWnd, msg, wParam, lParam);
    return 0;
}

/* The text that WM_SETTEXT left on hWnd; it is removed as it is read. */
int GetWindowTextA(long hWnd, char *buffer, int size)
{
    Atom type;
    int format, length = 0;
    unsigned long count, after;
    unsigned char *data = NULL;
    if (XGetWindowProperty(display(), hWnd, text_atom(), 0, 1 << 20, True, AnyPropertyType,
                           &type, &format, &count, &after, &data) == Success && data) {
        length = count < (unsigned long)size ? (int)count : size - 1;
        memcpy(buffer, data, length);
        XFree(data);
    }
    buffer[length] = 0;
    return length;
}

/* Raises hWnd's top-level window. */
int SetForegroundWindow(long hWnd)
{
    Window root, parent = 0, *kids, w = hWnd;
    unsigned int n;
    while (XQueryTree(display(), w, &root, &parent, &kids, &n)) {
        if (kids) XFree(kids);
        if (parent == root) break;
        w = parent;
    }
    XRaiseWindow(dpy, w);
    XFlush(dpy);
    return 1;
}
