/*
 * Stand-in for KHCAPDLL.dll, the USB document camera driver that ImgContrast (001) calls
 * through the Declare lines in ImageVSImage.vb. Written from those callers
 * (ImageVSImage.Start/.Toolbars/.Camera/.CameraViewAndList.vb), not from the vendor's code.
 * It holds only the called functions and offers two test cameras that send a moving colour
 * test picture as packed 24-bit BGR frames. build.sh compiles it to libKHCAPDLL.so beside the
 * exe, where Mono finds it for "KHCAPDLL.dll".
 */
#include <pthread.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>

typedef void (*CamCallFunc)(unsigned char *ptr, int ww, int hh);

/* (format, width, height) triples per camera; format 1 is sent with isJpg 1, 2 with isJpg 0 */
static const int cam0[][3] = {{1, 1280, 720}, {1, 800, 600}, {1, 640, 480}, {2, 320, 240}};
static const int cam1[][3] = {{2, 640, 480}, {2, 1024, 768}};
static const struct { const int (*f)[3]; int n; } cams[] = {{cam0, 4}, {cam1, 2}};
#define NCAMS 2

static pthread_t th;
static volatile int running;
static int cur_w, cur_h;
static CamCallFunc cur_cb;
static unsigned char *buf;
static size_t buf_size;

int initdll(void) { return 0; }

int CAM_GetDevCount(void) { return NCAMS; }

/* Fills format with n (format, width, height) triples and path with the device's name; returns n. */
int CAM_EnumFormat(int id, int *format, unsigned char *path)
{
    int i;
    if (id < 0 || id >= NCAMS) return 0;
    for (i = 0; i < cams[id].n; i++) memcpy(format + 3 * i, cams[id].f[i], 3 * sizeof(int));
    if (path) snprintf((char *)path, 1024, "khcap:%d", id);
    return cams[id].n;
}

/* Output buffer for the rora* routines; the caller asks for w*h*3-1, so one byte more is given.
   A smaller buffer is kept, not freed: a frame still in flight may write into it. */
unsigned char *getbuf(int size)
{
    if (size < 0) return NULL;
    if (!buf || (size_t)size + 1 > buf_size) {
        buf_size = (size_t)size + 1;
        buf = calloc(buf_size, 1);
    }
    return buf;
}

/* Test picture: blue rises left to right, green top to bottom, a red block marks the top-left
   corner and a white square moves with the frame number. */
static void draw(unsigned char *p, int w, int h, unsigned n)
{
    int x, y, s = h / 4, range = w - s, pos = range > 0 ? (int)(n * 8 % (2 * range)) : 0;
    if (pos > range) pos = 2 * range - pos;
    for (y = 0; y < h; y++)
        for (x = 0; x < w; x++, p += 3) {
            p[0] = (unsigned char)(x * 255 / w);
            p[1] = (unsigned char)(y * 255 / h);
            p[2] = 60;
            if (x < w / 8 && y < h / 8) { p[0] = 0; p[1] = 0; p[2] = 255; }
            if (x >= pos && x < pos + s && y >= (h - s) / 2 && y < (h + s) / 2) p[0] = p[1] = p[2] = 255;
        }
}

static void *run(void *arg)
{
    unsigned n = 0;
    unsigned char *frame = malloc((size_t)cur_w * cur_h * 3);
    struct timespec ts = {0, 66 * 1000000L}; /* about 15 frames a second */
    (void)arg;
    while (running && frame) {
        draw(frame, cur_w, cur_h, n++);
        cur_cb(frame, cur_w, cur_h);
        nanosleep(&ts, NULL);
    }
    free(frame);
    return NULL;
}

int CloseDeviceA(void)
{
    if (!running) return 0;
    running = 0;
    pthread_join(th, NULL);
    return 0;
}

/* Starts sending ww x hh frames to callback from a thread of its own; 0 on success. */
int previewDeviceA(int id, int isJpg, int ww, int hh, CamCallFunc callback)
{
    int i, ok = 0;
    (void)isJpg;
    if (id < 0 || id >= NCAMS || !callback) return -1;
    for (i = 0; i < cams[id].n; i++)
        if (cams[id].f[i][1] == ww && cams[id].f[i][2] == hh) ok = 1;
    if (!ok) return -2;
    CloseDeviceA();
    cur_w = ww; cur_h = hh; cur_cb = callback;
    running = 1;
    if (pthread_create(&th, NULL, run, NULL) != 0) { running = 0; return -3; }
    return 0;
}

/* Copy or turn a packed 24-bit ww x hh frame into out. rora90 turns it a quarter clockwise (the
   result is hh wide), as GDI+'s Rotate90FlipNone does, rora270 a quarter anticlockwise, rora180
   upside down. */
void rora0(const unsigned char *in, int ww, int hh, unsigned char *out)
{
    memcpy(out, in, (size_t)ww * hh * 3);
}

static void turn(const unsigned char *in, int ww, int hh, unsigned char *out, int q)
{
    int x, y;
    for (y = 0; y < hh; y++)
        for (x = 0; x < ww; x++, in += 3) {
            size_t o;
            if (q == 1) o = (size_t)x * hh + (hh - 1 - y);
            else if (q == 2) o = (size_t)(hh - 1 - y) * ww + (ww - 1 - x);
            else o = (size_t)(ww - 1 - x) * hh + y;
            memcpy(out + 3 * o, in, 3);
        }
}

void rora90(const unsigned char *in, int ww, int hh, unsigned char *out) { turn(in, ww, hh, out, 1); }
void rora180(const unsigned char *in, int ww, int hh, unsigned char *out) { turn(in, ww, hh, out, 2); }
void rora270(const unsigned char *in, int ww, int hh, unsigned char *out) { turn(in, ww, hh, out, 3); }

/* Camera controls (the program sets continuous autofocus, 4): the test picture has no focus. */
int CAM_CtlSetA(int id, int val, int flag)
{
    (void)val; (void)flag;
    return id >= 0 ? 0 : -1;
}
