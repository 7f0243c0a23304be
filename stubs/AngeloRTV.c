/* Stand-in for AngeloRTV.dll, the capture card's driver, which this machine does not have.
 * A card of four ports, each with its own state. Ports below the number in ANGELORTV_PORTS
 * (4 when it is unset) answer. Capture runs a thread for the port that fills the port's frame
 * buffer with a moving test picture and hands it to the port's callback. Each function answers
 * 0 for success. */
#include <pthread.h>
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>

#define PORTS 4
#define NTSC 2
#define PAL 3
#define CONFIG_ITEMS 5 /* item 5 puts them all back to their defaults */
#define MAX_BYTES_PIXEL 4

typedef void (*callback_t)(void *buffer, short port);

static struct port {
    int open, bytes_pixel, video_format, channel, frames, config[CONFIG_ITEMS];
    /* Bumped by each start and stop: a capture thread goes on while it holds the number it was
     * started with. */
    volatile unsigned run;
    callback_t volatile callback;
    /* Kept for the life of the process, because the program's Bitmap still points into it. */
    unsigned char buffer[384 * 288 * MAX_BYTES_PIXEL];
} ports[PORTS];

static int width(const struct port *p) { return p->video_format == PAL ? 384 : 320; }
static int height(const struct port *p) { return p->video_format == PAL ? 288 : 240; }

static struct port *opened(short port)
{
    return port >= 0 && port < PORTS && ports[port].open ? &ports[port] : NULL;
}

/* A background that differs by port and channel, with a white bar that moves across it. */
static void draw(struct port *p, int no, int frame)
{
    int w = width(p), h = height(p), bar = frame * 4 % w;
    for (int y = 0; y < h; y++)
        for (int x = 0; x < w; x++) {
            unsigned char *pixel = p->buffer + (y * w + x) * p->bytes_pixel;
            int on = x >= bar && x < bar + 16;
            unsigned char colour[MAX_BYTES_PIXEL] = {
                on ? 255 : x * 255 / w, on ? 255 : y * 255 / h,
                on ? 255 : (no * 64 + p->channel * 40) % 256, 255};
            memcpy(pixel, colour, p->bytes_pixel);
        }
}

static void *capture(void *arg)
{
    /* arg carries the run number and the port */
    short no = (uintptr_t)arg % PORTS;
    unsigned run = (uintptr_t)arg / PORTS;
    struct port *p = &ports[no];
    long period = 1000000000L / (p->video_format == PAL ? 25 : 30);
    struct timespec next;
    clock_gettime(CLOCK_MONOTONIC, &next);
    for (int frame = 0; p->run == run && (p->frames < 0 || frame < p->frames); frame++) {
        draw(p, no, frame);
        callback_t callback = p->callback;
        if (callback)
            callback(p->buffer, no);
        next.tv_nsec += period;
        if (next.tv_nsec >= 1000000000L) {
            next.tv_nsec -= 1000000000L;
            next.tv_sec++;
        }
        clock_nanosleep(CLOCK_MONOTONIC, TIMER_ABSTIME, &next, NULL);
    }
    return NULL;
}

int AngeloRTV_Capture_Stop(short port)
{
    struct port *p = opened(port);
    if (!p)
        return 1;
    /* The thread is not waited for: it may be in a callback that waits on the caller's thread. */
    p->run++;
    return 0;
}

int AngeloRTV_Initial(short port)
{
    const char *there = getenv("ANGELORTV_PORTS");
    if (port < 0 || port >= PORTS || port >= (there ? atoi(there) : PORTS))
        return 1;
    struct port *p = &ports[port];
    if (!p->open) {
        p->open = 1;
        p->bytes_pixel = 3;
        p->video_format = NTSC;
        p->channel = 0;
        memset(p->config, 0, sizeof p->config);
    }
    return 0;
}

int AngeloRTV_Close(short port)
{
    if (AngeloRTV_Capture_Stop(port))
        return 1;
    ports[port].callback = NULL;
    ports[port].open = 0;
    return 0;
}

int AngeloRTV_Set_Callback(short port, callback_t callback)
{
    struct port *p = opened(port);
    if (!p)
        return 1;
    p->callback = callback;
    return 0;
}

int AngeloRTV_Set_Color_Format(short port, unsigned char bytes_pixel)
{
    struct port *p = opened(port);
    if (!p || bytes_pixel < 1 || bytes_pixel > MAX_BYTES_PIXEL)
        return 1;
    p->bytes_pixel = bytes_pixel;
    return 0;
}

int AngeloRTV_Set_Video_Format(short port, unsigned char video_format)
{
    struct port *p = opened(port);
    if (!p || (video_format != NTSC && video_format != PAL))
        return 1;
    p->video_format = video_format;
    return 0;
}

int AngeloRTV_Set_Image_Config(short port, int item, int value)
{
    struct port *p = opened(port);
    if (!p || item < 0 || item > CONFIG_ITEMS)
        return 1;
    if (item == CONFIG_ITEMS)
        memset(p->config, 0, sizeof p->config);
    else
        p->config[item] = value;
    return 0;
}

int AngeloRTV_Select_Channel(short port, int channel)
{
    struct port *p = opened(port);
    if (!p)
        return 1;
    p->channel = channel;
    return 0;
}

int AngeloRTV_Capture_Start(short port, int frames)
{
    struct port *p = opened(port);
    if (!p || AngeloRTV_Capture_Stop(port))
        return 1;
    pthread_t thread;
    p->frames = frames;
    if (pthread_create(&thread, NULL, capture, (void *)((uintptr_t)++p->run * PORTS + port)))
        return 1;
    pthread_detach(thread);
    return 0;
}

int AngeloRTV_Get_Frame(short port, void **source, int *w, int *h, int *offset)
{
    struct port *p = opened(port);
    if (!p)
        return 1;
    *source = p->buffer;
    *w = width(p);
    *h = height(p);
    *offset = 0;
    return 0;
}
