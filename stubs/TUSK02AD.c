/* Stand-in for the TUSB-K02AD module and its driver DLL "TUSK02AD.DLL", which cannot be had here.
 * Built into a native library beside K02ADSample.exe, it exports the 18 functions that
 * src/TUSBK02AD.vb declares and simulates modules 0-15 from a text file: the one that K02AD_MODULES
 * names, else stubs/modules.txt, read again at each TUSBK02AD_Chk (see that file for its keys).
 * Recording samples in real time, one sample per period of the clock; every trigger type but Soft
 * triggers at once. When K02AD_TRACE names a file, each call appends a line there. */
#include <math.h>
#include <stdarg.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>

#define MAXVALUES 64
#define BUFMAX 1048576      /* samples the module holds */
#define BASE_NS 15.625      /* one cycle of the 64 MHz base clock */

typedef struct {
    uint8_t dir[2], level[2], clocking;     /* D0, D1: 0 input / 1 output, level; D1 clock out */
    int next[2];                            /* next value of CH1, CH2 */
    uint8_t trgtype, chsel;
    int prelen, started, state, triggered;  /* state: 0 stopped, 1 waiting for trigger, 2 sampling */
    double period, t0, tstop;               /* ns */
    long long first, read;                  /* first kept sample, samples read since */
} Module;

static Module mods[16];
static int loaded, attached[16], din, nvalues[2];
static double values[2][MAXVALUES], extclk;

static short trace(short rc, const char *fmt, ...)
{
    const char *path = getenv("K02AD_TRACE");
    FILE *f = path && *path ? fopen(path, "a") : NULL;
    va_list ap;
    if (f) {
        va_start(ap, fmt);
        fputs("TUSBK02AD_", f);
        vfprintf(f, fmt, ap);
        fprintf(f, " = %d\n", rc);
        va_end(ap);
        fclose(f);
    }
    return rc;
}

static void read_modules(void)
{
    const char *path = getenv("K02AD_MODULES");
    FILE *f = fopen(path && *path ? path : "stubs/modules.txt", "r");
    char line[1024], key[16], *v, *end;
    double x;
    memset(attached, 0, sizeof attached);
    nvalues[0] = nvalues[1] = din = 0;
    extclk = 0;
    if (!f)
        return;
    while (fgets(line, sizeof line, f)) {
        if ((v = strchr(line, '#')))
            *v = 0;
        if (!(v = strchr(line, '=')))
            continue;
        *v++ = 0;
        if (sscanf(line, " %15s", key) != 1)
            continue;
        for (x = strtod(v, &end); end != v; x = strtod(v = end, &end)) {
            if (!strcmp(key, "ids") && x >= 0 && x < 16)
                attached[(int)x] = 1;
            else if ((!strcmp(key, "ch1") || !strcmp(key, "ch2")) && nvalues[key[2] - '1'] < MAXVALUES)
                values[key[2] - '1'][nvalues[key[2] - '1']++] = x;
            else if (!strcmp(key, "din"))
                din = (int)x;
            else if (!strcmp(key, "extclk"))
                extclk = x;
        }
    }
    fclose(f);
}

static int check(short id)
{
    return !loaded ? 2 : id < 0 || id > 15 || !attached[id] ? 6 : 0;
}

static double now_ns(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return t.tv_sec * 1e9 + t.tv_nsec;
}

static double actual_period(int clk)
{
    return round(clk / BASE_NS) * BASE_NS;
}

/* the count of the channel's next input: -2.5..+2.5 V onto 0..4095 */
static short convert(Module *m, int ch)
{
    double v = 0;
    long n;
    if (nvalues[ch]) {
        if (m->next[ch] >= nvalues[ch])
            m->next[ch] = 0;
        v = values[ch][m->next[ch]++];
    }
    n = lround((v + 2.5) / 5 * 4096);
    return n < 0 ? 0 : n > 4095 ? 4095 : n;
}

static long long taken(Module *m, double t)
{
    return m->period > 0 ? (long long)((t - m->t0) / m->period) : 0;
}

static long long ready(Module *m)
{
    return m->triggered ? taken(m, m->state ? now_ns() : m->tstop) - m->first - m->read : 0;
}

static void trigger(Module *m)
{
    long long n = taken(m, now_ns());
    m->first = n - (n < m->prelen ? n : m->prelen);
    m->triggered = 1;
    m->state = 2;
}

void TUSBK02AD_Load(void)
{
    loaded = 1;
    read_modules();
    trace(0, "Load()");
}

void TUSBK02AD_Unload(void)
{
    loaded = 0;
    trace(0, "Unload()");
}

short TUSBK02AD_Chk(short id)
{
    read_modules();
    return trace(check(id), "Chk(%d)", id);
}

/* sets D0 or D1's direction or output level; either ends D1's clock output */
static short set_pin(short id, uint8_t b, uint8_t value, int is_level)
{
    short rc = check(id);
    if (!rc && (b > 1 || value > 1))
        rc = 8;
    if (!rc) {
        (is_level ? mods[id].level : mods[id].dir)[b] = value;
        if (b)
            mods[id].clocking = 0;
    }
    return rc;
}

short TUSBK02AD_DIO_Dir(short id, uint8_t b, uint8_t direction)
{
    return trace(set_pin(id, b, direction, 0), "DIO_Dir(%d, %d, %d)", id, b, direction);
}

short TUSBK02AD_DIO_Out(short id, uint8_t b, uint8_t data)
{
    return trace(set_pin(id, b, data, 1), "DIO_Out(%d, %d, %d)", id, b, data);
}

short TUSBK02AD_DIO_In(short id, uint8_t *data)
{
    short rc = check(id);
    int b;
    if (!rc)
        for (*data = 0, b = 0; b < 2; b++)
            if (!(b && mods[id].clocking) && (mods[id].dir[b] ? mods[id].level[b] : din >> b & 1))
                *data |= 1 << b;
    return trace(rc, "DIO_In(%d, %d)", id, rc ? -1 : *data);
}

short TUSBK02AD_DIO_Status(short id, uint8_t *data)
{
    short rc = check(id);
    int b;
    if (!rc)
        for (b = 0; b < 2; b++)
            data[b] = b && mods[id].clocking ? 3 : mods[id].dir[b] ? 1 + mods[id].level[b] : 0;
    return trace(rc, "DIO_Status(%d, %d, %d)", id, rc ? -1 : data[0], rc ? -1 : data[1]);
}

double TUSBK02AD_ExtTimer(int clk)
{
    trace(0, "ExtTimer(%d)", clk);
    return actual_period(clk);
}

double TUSBK02AD_IntClk(int clk)
{
    trace(0, "IntClk(%d)", clk);
    return actual_period(clk);
}

short TUSBK02AD_ExtTimer_Set(short id, int clk)
{
    short rc = check(id);
    if (!rc && (clk < 1000 || clk > 500000000))
        rc = 8;
    if (!rc)
        mods[id].clocking = 1;
    return trace(rc, "ExtTimer_Set(%d, %d)", id, clk);
}

short TUSBK02AD_Ad_Single(short id, uint8_t ch, short *dat)
{
    short rc = check(id);
    if (!rc && ch > 1)
        rc = 8;
    if (!rc && mods[id].state)
        rc = 11;
    if (!rc)
        *dat = convert(&mods[id], ch);
    return trace(rc, "Ad_Single(%d, %d, %d)", id, ch, rc ? -1 : *dat);
}

short TUSBK02AD_Trigger_Set(short id, uint8_t type, short level, short hys, int prelen)
{
    short rc = check(id);
    if (!rc && (type > 9 || prelen < 0 || prelen > BUFMAX))
        rc = 8;
    if (!rc && mods[id].state)
        rc = 11;
    if (!rc) {
        mods[id].trgtype = type;
        mods[id].prelen = prelen;
    }
    return trace(rc, "Trigger_Set(%d, %d, %d, %d, %d)", id, type, level, hys, prelen);
}

short TUSBK02AD_Ad_Start(short id, uint8_t ch, uint8_t trgch, int clk)
{
    short rc = check(id);
    Module *m = &mods[id];
    if (!rc && (ch > 2 || trgch > 1 || (clk != 0 && (clk < 50000 || clk > 1000000000))))
        rc = 8;
    if (!rc && m->state)
        rc = 11;
    if (!rc) {
        m->started = 1;
        m->chsel = ch;
        m->period = clk ? actual_period(clk) : extclk;
        m->t0 = now_ns();
        m->read = m->first = m->triggered = 0;
        m->state = 1;
        if (m->trgtype)
            trigger(m);
    }
    return trace(rc, "Ad_Start(%d, %d, %d, %d)", id, ch, trgch, clk);
}

short TUSBK02AD_SoftTrigger(short id)
{
    short rc = check(id);
    if (!rc && !mods[id].state)
        rc = 13;
    if (!rc && mods[id].state == 1)
        trigger(&mods[id]);
    return trace(rc, "SoftTrigger(%d)", id);
}

short TUSBK02AD_Ad_Stop(short id)
{
    short rc = check(id);
    if (!rc && !mods[id].state)
        rc = 13;
    if (!rc) {
        mods[id].tstop = now_ns();
        mods[id].state = 0;
    }
    return trace(rc, "Ad_Stop(%d)", id);
}

short TUSBK02AD_Get_Status(short id, uint8_t *status, int *leng)
{
    short rc = check(id);
    long long n = 0;
    if (!rc && !mods[id].started)
        rc = 13;
    if (!rc) {
        n = ready(&mods[id]);
        *status = mods[id].state;
        *leng = n > BUFMAX ? BUFMAX : (int)n;
        if (n > BUFMAX)
            rc = 14;
    }
    return trace(rc, "Get_Status(%d, %d, %lld)", id, rc == 0 || rc == 14 ? *status : -1, n);
}

short TUSBK02AD_Get_Data(short id, short *dat1, short *dat2, int *leng)
{
    short rc = check(id);
    Module *m = &mods[id];
    long long n = 0, i;
    if (!rc && !m->started)
        rc = 13;
    if (!rc) {
        n = ready(m);
        if (n > *leng)
            n = *leng < 0 ? 0 : *leng;
        for (i = 0; i < n; i++) {
            dat1[i] = m->chsel != 1 ? convert(m, 0) : 0;
            dat2[i] = m->chsel != 0 ? convert(m, 1) : 0;
        }
        m->read += n;
        *leng = (int)n;
    }
    return trace(rc, "Get_Data(%d, %lld)", id, n);
}
