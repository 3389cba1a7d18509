/* Stand-in for adt8949.dll, the native driver of the four-axis motion-control card.
 * The card is a device that is not here: this library only keeps, for axes 1 to 4, the
 * command and actual positions and the speed settings written to it. Nothing moves an
 * axis, so the running speed reads 0 and every status reads 0 (stopped).
 * Built with gcc -shared -fPIC into libadt8949.so beside Demo.exe, where Mono binds
 * Lib "adt8949.dll" to it. It holds only the functions that the program calls.
 * Each function answers 0, or 1 for an axis outside 1 to 4 and then changes nothing.
 * ADT8949_CARDS: the number of cards adt8949_initial answers (default 1; 0 or less is a
 * failed start). ADT8949_TRACE: a file to which each call appends one line, its name
 * without adt8949_ and the arguments the card got (out-arguments left out). */
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>

#define MAXAXIS 4

static struct { int command_pos, actual_pos, admode; float startv, speed, acc, dec; } axes[MAXAXIS + 1];

static void trace(const char *format, ...)
{
    const char *path = getenv("ADT8949_TRACE");
    FILE *file;
    va_list args;
    if (!path || !*path || !(file = fopen(path, "a"))) return;
    va_start(args, format);
    vfprintf(file, format, args);
    va_end(args);
    fputc('\n', file);
    fclose(file);
}

static int bad(int axis) { return axis < 1 || axis > MAXAXIS; }

int adt8949_initial(void)
{
    const char *cards = getenv("ADT8949_CARDS");
    trace("initial");
    return cards && *cards ? atoi(cards) : 1;
}

#define SET_INT(name, field) \
    int adt8949_##name(int cardno, int axis, int value) \
    { trace(#name " %d %d %d", cardno, axis, value); if (bad(axis)) return 1; axes[axis].field = value; return 0; }
#define SET_FLOAT(name, field) \
    int adt8949_##name(int cardno, int axis, float value) \
    { trace(#name " %d %d %g", cardno, axis, value); if (bad(axis)) return 1; axes[axis].field = value; return 0; }
#define GET_INT(name, field) \
    int adt8949_##name(int cardno, int axis, int *value) \
    { trace(#name " %d %d", cardno, axis); if (bad(axis)) return 1; *value = axes[axis].field; return 0; }

SET_INT(set_command_pos, command_pos)
SET_INT(set_actual_pos, actual_pos)
SET_INT(set_admode, admode)
SET_FLOAT(set_startv, startv)
SET_FLOAT(set_speed, speed)
SET_FLOAT(set_acc, acc)
SET_FLOAT(set_dec, dec)
GET_INT(get_command_pos, command_pos)
GET_INT(get_actual_pos, actual_pos)

int adt8949_get_speed(int cardno, int axis, float *speed)
{
    trace("get_speed %d %d", cardno, axis);
    if (bad(axis)) return 1;
    *speed = 0;
    return 0;
}

int adt8949_get_status(int cardno, int axis, int *value)
{
    trace("get_status %d %d", cardno, axis);
    if (bad(axis)) return 1;
    *value = 0;
    return 0;
}

int adt8949_get_inp_status(int cardno, int *value)
{
    trace("get_inp_status %d", cardno);
    *value = 0;
    return 0;
}

int adt8949_sudden_stop(int cardno, int axis)
{
    trace("sudden_stop %d %d", cardno, axis);
    return bad(axis);
}

int adt8949_dec_stop(int cardno, int axis)
{
    trace("dec_stop %d %d", cardno, axis);
    return bad(axis);
}
