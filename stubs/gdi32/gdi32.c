/* Stand-in for the Windows GDI library (gdi32), for running RubberMyClassLib under Mono on Linux.
   It is not GDI and draws nothing. It exports only the calls that Main.vb makes, with the signatures
   that Main.vb declares, and keeps their bookkeeping: pen and stock object handles, and per device
   context the selected pen, the selected brush and the mix mode. Rectangle writes one line to standard
   error with its coordinates, the style of the selected pen and the mix mode.
   Build: gcc -shared -fPIC -o libgdi32.so gdi32.c */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>

enum { FREE, PEN, BRUSH };
enum { R2_COPYPEN = 13, WHITE_BRUSH = 0, NULL_BRUSH = 5, BLACK_PEN = 7, NULL_PEN = 8, PS_SOLID = 0, PS_NULL = 5 };

typedef struct { int kind, style, stock; } Object;
typedef struct { intptr_t hdc; int pen, brush, rop2; } DeviceContext;

static Object *objects;    /* handle = index; 0 is never a handle */
static int object_count = 1;
static DeviceContext *contexts;
static int context_count;
static int stock[NULL_PEN + 1];

static int new_object(int kind, int style, int is_stock)
{
    int h = 1;
    while (h < object_count && objects[h].kind != FREE) h++;
    if (h == object_count) objects = realloc(objects, ++object_count * sizeof *objects);
    objects[h] = (Object){ kind, style, is_stock };
    return h;
}

static Object *object_of(int h)
{
    return h > 0 && h < object_count && objects[h].kind != FREE ? &objects[h] : NULL;
}

int GetStockObject(int index)
{
    if (index < 0 || index > NULL_PEN) return 0;
    if (!stock[index])
        stock[index] = index <= NULL_BRUSH ? new_object(BRUSH, 0, 1)
                                           : new_object(PEN, index == NULL_PEN ? PS_NULL : PS_SOLID, 1);
    return stock[index];
}

static DeviceContext *context_of(intptr_t hdc)
{
    for (int i = 0; i < context_count; i++)
        if (contexts[i].hdc == hdc) return &contexts[i];
    contexts = realloc(contexts, ++context_count * sizeof *contexts);
    contexts[context_count - 1] = (DeviceContext){ hdc, GetStockObject(BLACK_PEN), GetStockObject(WHITE_BRUSH), R2_COPYPEN };
    return &contexts[context_count - 1];
}

int CreatePen(int style, int width, int color)
{
    (void)width; (void)color;
    return new_object(PEN, style, 0);
}

int SelectObject(intptr_t hdc, int h)
{
    DeviceContext *dc = context_of(hdc);
    Object *o = object_of(h);
    if (!o) return 0;
    int *slot = o->kind == PEN ? &dc->pen : &dc->brush;
    int previous = *slot;
    *slot = h;
    return previous;
}

int SetROP2(intptr_t hdc, int mode)
{
    DeviceContext *dc = context_of(hdc);
    int previous = dc->rop2;
    dc->rop2 = mode;
    return previous;
}

int DeleteObject(int h)
{
    Object *o = object_of(h);
    if (!o) return 0;
    if (!o->stock) o->kind = FREE;
    return 1;
}

int Rectangle(intptr_t hdc, int x1, int y1, int x2, int y2)
{
    DeviceContext *dc = context_of(hdc);
    Object *pen = object_of(dc->pen);
    fprintf(stderr, "gdi32 stand-in: Rectangle %d,%d,%d,%d pen style %d mix %d\n",
            x1, y1, x2, y2, pen ? pen->style : -1, dc->rop2);
    fflush(stderr);
    return 1;
}
