/* Stand-in for user32.dll's FindWindowA, built as libuser32.so: Windows DLLs can't be had here,
 * so this finds a top-level X window whose class (WM_CLASS) and title (WM_NAME) match.
 * A null argument matches any; 0 means none was found. */
#include <string.h>
#include <X11/Xlib.h>
#include <X11/Xutil.h>

int FindWindowA(const char *lpClassName, const char *lpWindowName)
{
    Display *display = XOpenDisplay(NULL);
    Window root, parent, *children = NULL, found = 0;
    unsigned int count, i;

    if (display == NULL)
        return 0;
    if (XQueryTree(display, DefaultRootWindow(display), &root, &parent, &children, &count)) {
        for (i = 0; i < count && !found; i++) {
            XClassHint hint = { NULL, NULL };
            char *name = NULL;
            int classMatches = lpClassName == NULL;
            int nameMatches = lpWindowName == NULL;

            if (!classMatches && XGetClassHint(display, children[i], &hint)) {
                classMatches = strcmp(hint.res_class, lpClassName) == 0;
                XFree(hint.res_name);
                XFree(hint.res_class);
            }
            if (!nameMatches && XFetchName(display, children[i], &name)) {
                nameMatches = strcmp(name, lpWindowName) == 0;
                XFree(name);
            }
            if (classMatches && nameMatches)
                found = children[i];
        }
        XFree(children);
    }
    XCloseDisplay(display);
    return (int)found;
}
