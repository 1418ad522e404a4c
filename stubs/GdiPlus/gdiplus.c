/* stubs/GdiPlus: libgdiplusfinalizer.so, a wrapper of Mono's libgdiplus that System.Drawing loads in its place (the
   "gdiplus" dllmap of Mono's config, an install step: README "Under Mono"). Mono's System.Drawing frees a Font, Image,
   Graphics, Brush ... that nobody disposed on the finalizer thread, while the program's thread draws; libgdiplus
   (with pango, cairo and fontconfig) is not safe for that, and the process ended now and then in a double free. Here
   what the finalizer thread frees waits for the next GDI+ object that another thread makes or frees, and is freed
   then, on that thread. Every other function is libgdiplus' own: this library needs libgdiplus.so.0, where the
   dynamic loader finds all that is not defined here (libgdiplus' calls of its own functions come here too, and pass
   straight on). */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <pthread.h>
#include <stdlib.h>
#include <string.h>

typedef int (*liberacao)(void *);

struct pendente { void *objeto; liberacao libera; struct pendente *proximo; };

static pthread_mutex_t trava = PTHREAD_MUTEX_INITIALIZER;
static struct pendente *pendentes;
static __thread int finalizador = -1;
static __thread int dentro;            /* in a call of libgdiplus made from here */

static int no_finalizador(void)
{
    if (finalizador < 0) {
        char nome[16] = "";
        pthread_getname_np(pthread_self(), nome, sizeof nome);
        finalizador = strcmp(nome, "Finalizer") == 0;
    }
    return finalizador;
}

/* Frees what the finalizer thread left, on this thread. */
static void libera_pendentes(void)
{
    struct pendente *lista;
    pthread_mutex_lock(&trava);
    lista = pendentes;
    pendentes = NULL;
    pthread_mutex_unlock(&trava);
    while (lista) {
        struct pendente *p = lista;
        lista = p->proximo;
        p->libera(p->objeto);
        free(p);
    }
}

static int libera(const char *nome, void *objeto)
{
    liberacao real = (liberacao)dlsym(RTLD_NEXT, nome);
    int resultado;
    if (dentro) return real(objeto);
    if (no_finalizador()) {
        struct pendente *p = malloc(sizeof *p);
        if (!p) return real(objeto);
        p->objeto = objeto;
        p->libera = real;
        pthread_mutex_lock(&trava);
        p->proximo = pendentes;
        pendentes = p;
        pthread_mutex_unlock(&trava);
        return 0; /* Ok */
    }
    dentro = 1;
    libera_pendentes();
    resultado = real(objeto);
    dentro = 0;
    return resultado;
}

#define LIBERA(f) int f(void *objeto) { return libera(#f, objeto); }
LIBERA(GdipDeleteBrush) LIBERA(GdipDeleteCustomLineCap) LIBERA(GdipDeleteFont) LIBERA(GdipDeleteFontFamily)
LIBERA(GdipDeleteGraphics) LIBERA(GdipDeleteMatrix) LIBERA(GdipDeletePath) LIBERA(GdipDeletePathIter)
LIBERA(GdipDeletePen) LIBERA(GdipDeleteRegion) LIBERA(GdipDeleteStringFormat) LIBERA(GdipDisposeImage)
LIBERA(GdipDisposeImageAttributes)

/* What the program's thread makes most (a Graphics for each paint, fonts, brushes) frees the pending objects first. */
#define CRIA(f, parametros, argumentos)                                                   \
    int f parametros                                                                      \
    {                                                                                     \
        int (*real) parametros = (int (*) parametros)dlsym(RTLD_NEXT, #f), resultado;     \
        if (dentro || no_finalizador()) return real argumentos;                           \
        dentro = 1;                                                                       \
        libera_pendentes();                                                               \
        resultado = real argumentos;                                                      \
        dentro = 0;                                                                       \
        return resultado;                                                                 \
    }
CRIA(GdipCreateFromXDrawable_linux, (void *d, void *x, void **g), (d, x, g))
CRIA(GdipCreateFromHDC, (void *h, void **g), (h, g))
CRIA(GdipCreateFromHWND, (void *h, void **g), (h, g))
CRIA(GdipGetImageGraphicsContext, (void *i, void **g), (i, g))
CRIA(GdipCreateFont, (const void *f, float t, int e, int u, void **r), (f, t, e, u, r))
CRIA(GdipCreateSolidFill, (unsigned c, void **b), (c, b))
