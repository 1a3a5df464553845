/* Stand-in for the zoom engine (a renderer is not rebuilt), built to CyvelioNPearZoom.exe: a
 * window of class CyvelioNPearZoomRoutine that prints the arguments it was started with and,
 * for each message it receives, the message number, param1 and param2; it ends on ExitRoutine's
 * param1 9 and param2 0 (src/CommandParam.xml). Its output goes to standard output, or is added
 * to the file that NPEAR_ZOOM_LOG names. */
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <stdio.h>
#include <stdlib.h>

int main(int argc, char **argv)
{
    Display *dpy = XOpenDisplay(NULL);
    XClassHint hint = { "CyvelioNPearZoomRoutine", "CyvelioNPearZoomRoutine" };
    XEvent e;
    if (getenv("NPEAR_ZOOM_LOG") != NULL) freopen(getenv("NPEAR_ZOOM_LOG"), "a", stdout);
    if (dpy == NULL) return 1;
    Window w = XCreateSimpleWindow(dpy, DefaultRootWindow(dpy), 0, 0, 1, 1, 0, 0, 0);
    Atom post = XInternAtom(dpy, "_SWF_PostMessageAtom", False);
    XSetClassHint(dpy, w, &hint);
    XFlush(dpy);
    printf("started");
    for (int i = 1; i < argc; i++) printf(" %s", argv[i]);
    printf("\n");
    fflush(stdout);
    for (;;) {
        XNextEvent(dpy, &e);
        if (e.type != ClientMessage || e.xclient.message_type != post) continue;
        printf("message %ld %ld %ld\n", e.xclient.data.l[1], e.xclient.data.l[2], e.xclient.data.l[3]);
        fflush(stdout);
        if (e.xclient.data.l[2] == 9 && e.xclient.data.l[3] == 0) break;
    }
    XDestroyWindow(dpy, w);
    XCloseDisplay(dpy);
    return 0;
}
