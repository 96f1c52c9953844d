/* STAND-IN for the one call OdonGes makes into Windows' user32.dll: SystemParametersInfoA(SPI_GETWORKAREA)
 * (ModuleDimensionesPantalla.vb, for FormSelImagenO). Built by OdonGes.vbproj with gcc and Xlib into libuser32.so
 * beside OdonGes.exe, where Mono's DllImport probing finds "user32". The work area is the X screen's, or the
 * _NET_WORKAREA a window manager sets (the screen less its panels), in pixels as a RECT. Other actions, or no X
 * display, answer 0 (failure), as Windows does for a call it cannot serve. */
#include <X11/Xlib.h>
#include <X11/Xatom.h>

#define SPI_GETWORKAREA 48

typedef struct { int left, top, right, bottom; } RECT;

int SystemParametersInfoA(unsigned int uiAction, unsigned int uiParam, void *pvParam, unsigned int fWinIni)
{
    RECT *area = pvParam;
    Display *display;
    Atom workarea, tipo;
    int formato;
    unsigned long cantidad, resto;
    unsigned char *datos = NULL;

    if (uiAction != SPI_GETWORKAREA || (display = XOpenDisplay(NULL)) == NULL)
        return 0;
    area->left = 0;
    area->top = 0;
    area->right = DisplayWidth(display, DefaultScreen(display));
    area->bottom = DisplayHeight(display, DefaultScreen(display));
    workarea = XInternAtom(display, "_NET_WORKAREA", True);
    if (workarea != None && XGetWindowProperty(display, DefaultRootWindow(display), workarea, 0, 4, False, XA_CARDINAL,
            &tipo, &formato, &cantidad, &resto, &datos) == Success && datos != NULL) {
        if (formato == 32 && cantidad == 4) {  /* x, y, width, height of the first desktop, as longs */
            long *v = (long *)datos;
            area->left = v[0];
            area->top = v[1];
            area->right = v[0] + v[2];
            area->bottom = v[1] + v[3];
        }
        XFree(datos);
    }
    XCloseDisplay(display);
    return 1;
}
