/* Stand-in for TUSBSCN3.DLL, the driver of the three-channel USB pulse counter.
 * The device can't be had here, so this library simulates it: each channel counts pulses of a
 * simulated input at TUSBSCN3_RATE pulses per second (default 1000), from the time of
 * Counter_Start. TUSBSCN3_NODEVICE=1 makes Device_Open find no device.
 * Build: gcc -shared -fPIC -o stubs/TUSBSCN3.DLL stubs/tusbscn3.c (Mono finds it by that name on LD_LIBRARY_PATH) */
#include <stdlib.h>
#include <string.h>
#include <time.h>

#define FIFO_SIZE 512

typedef struct {
    int running, mode, cycle;           /* mode 0 soft gate, 1 periodic load, 2 periodic logger; cycle in ms */
    long long start_us, stop_us;        /* when counting started, and stopped */
    long long read_period;              /* periods completed at the last Counter_Read */
    long long pushed;                   /* periods put into (or lost from a full) FIFO */
    unsigned int fifo[FIFO_SIZE];
    int head, len;
} Channel;

typedef struct {
    int open;
    long long rate;
    Channel ch[3];
} Device;

static Device devices[4];

static long long now_us(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return ts.tv_sec * 1000000LL + ts.tv_nsec / 1000;
}

static long long elapsed_us(Channel *c)
{
    return (c->running ? now_us() : c->stop_us) - c->start_us;
}

/* Pulses counted from the start until elapsed microseconds. */
static unsigned int pulses(Device *d, long long us)
{
    return (unsigned int)(d->rate * us / 1000000);
}

static long long periods(Channel *c)
{
    return c->mode == 0 ? 0 : elapsed_us(c) / (c->cycle * 1000LL);
}

/* The count of period k (1 for the first). */
static unsigned int period_count(Device *d, Channel *c, long long k)
{
    return pulses(d, k * c->cycle * 1000LL) - pulses(d, (k - 1) * c->cycle * 1000LL);
}

/* Puts the periods completed since the last call into the FIFO; those that find it full are lost. */
static void fill_fifo(Device *d, Channel *c)
{
    long long done = periods(c);
    for (; c->pushed < done && c->len < FIFO_SIZE; c->pushed++)
        c->fifo[(c->head + c->len++) % FIFO_SIZE] = period_count(d, c, c->pushed + 1);
    c->pushed = done;
}

/* The device and channel for a call, or an error code. */
static int lookup(short id, unsigned char ch, Device **d, Channel **c)
{
    if (id < 0 || id > 3 || !devices[id].open) return 7;
    if (ch > 2) return 8;
    *d = &devices[id];
    *c = &devices[id].ch[ch];
    return 0;
}

short Tusbs03cn3_Device_Open(short id)
{
    const char *nodevice = getenv("TUSBSCN3_NODEVICE"), *rate = getenv("TUSBSCN3_RATE");
    if (id < 0 || id > 3) return 1;
    if (devices[id].open) return 3;
    if (nodevice && strcmp(nodevice, "1") == 0) return 6;
    memset(&devices[id], 0, sizeof(Device));
    devices[id].open = 1;
    devices[id].rate = rate ? atoll(rate) : 1000;
    for (int i = 0; i < 3; i++) devices[id].ch[i].cycle = 1;
    return 0;
}

void Tusbs03cn3_Device_Close(short id)
{
    if (id >= 0 && id <= 3) devices[id].open = 0;
}

short Tusbs03cn3_Cycle_Set(short id, unsigned char ch, int time)
{
    Device *d; Channel *c;
    int err = lookup(id, ch, &d, &c);
    if (err) return err;
    if (time < 1 || time > 65536) return 8;
    c->cycle = time;
    return 0;
}

short Tusbs03cn3_Counter_Start(short id, unsigned char ch, unsigned char mode)
{
    Device *d; Channel *c;
    int err = lookup(id, ch, &d, &c);
    if (err) return err;
    if (mode > 2) return 8;
    c->mode = mode;
    c->running = 1;
    c->start_us = now_us();
    c->read_period = c->pushed = 0;
    c->head = c->len = 0;
    return 0;
}

short Tusbs03cn3_Counter_Stop(short id, unsigned char ch)
{
    Device *d; Channel *c;
    int err = lookup(id, ch, &d, &c);
    if (err) return err;
    if (c->running) c->stop_us = now_us();
    c->running = 0;
    return 0;
}

short Tusbs03cn3_Status_Read(short id, unsigned char ch, unsigned char *update_chk)
{
    Device *d; Channel *c;
    int err = lookup(id, ch, &d, &c);
    if (err) return err;
    *update_chk = periods(c) > c->read_period;
    return 0;
}

short Tusbs03cn3_Counter_Read(short id, unsigned char ch, int *data_h, int *data_l)
{
    Device *d; Channel *c;
    unsigned int count;
    int err = lookup(id, ch, &d, &c);
    if (err) return err;
    if (c->mode == 0) {
        count = pulses(d, elapsed_us(c));
    } else {
        c->read_period = periods(c);
        count = c->read_period ? period_count(d, c, c->read_period) : 0;
    }
    *data_h = count >> 16;
    *data_l = count & 0xFFFF;
    return 0;
}

short Tusbs03cn3_Fifo_Cnt(short id, unsigned char ch, short *cnt)
{
    Device *d; Channel *c;
    int err = lookup(id, ch, &d, &c);
    if (err) return err;
    fill_fifo(d, c);
    *cnt = (short)c->len;
    return 0;
}

short Tusbs03cn3_Fifo_Read(short id, unsigned char ch, short *leng, int *data_h, int *data_l)
{
    Device *d; Channel *c;
    int n, err = lookup(id, ch, &d, &c);
    if (err) return err;
    fill_fifo(d, c);
    n = *leng < c->len ? *leng : c->len;
    if (n < 0) n = 0;
    for (int i = 0; i < n; i++) {
        unsigned int count = c->fifo[(c->head + i) % FIFO_SIZE];
        data_h[i] = count >> 16;
        data_l[i] = count & 0xFFFF;
    }
    c->head = (c->head + n) % FIFO_SIZE;
    c->len -= n;
    *leng = (short)n;
    return 0;
}
