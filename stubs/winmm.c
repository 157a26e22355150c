/* Stand-in for winmm.dll on Linux: mciSendStringA and mciGetErrorStringA, a plain MCI device
 * for the commands that Magic Lantern's mMediaControl sends (open ... alias, set time format,
 * play, pause, resume, stop, seek, close, close all, status length / position / mode / volume /
 * frame rate / frames skipped, where / put window, setaudio). It keeps each open movie's state
 * and its clock, and reads the length and frame size from the file itself: an AVI's RIFF "avih"
 * header. No picture is drawn and no sound is played. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>

#define ERR_BAD_INTEGER 270
#define ERR_UNRECOGNIZED_KEYWORD 259
#define ERR_UNRECOGNIZED_COMMAND 261
#define ERR_INVALID_DEVICE_NAME 263
#define ERR_FILE_NOT_FOUND 275
#define ERR_DUPLICATE_ALIAS 289
#define ERR_INVALID_FILE 296

enum mode { OPENED, STOPPED, PLAYING, PAUSED };

struct device {
    char alias[64];
    long length, width, height, volume, microseconds_per_frame;
    long position, window[4];
    double started;               /* clock (ms) at which play last began from position */
    long play_to;
    enum mode mode;
    struct device *next;
};

static struct device *devices;

static double now_ms(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return t.tv_sec * 1000.0 + t.tv_nsec / 1e6;
}

static unsigned long le32(const unsigned char *p)
{
    return p[0] | p[1] << 8 | p[2] << 16 | (unsigned long)p[3] << 24;
}

/* Reads the main AVI header; 0 on success, else the MCI error. */
static int read_avi(const char *name, struct device *d)
{
    unsigned char buffer[4096];
    size_t got, i;
    FILE *f = fopen(name, "rb");

    if (!f)
        return ERR_FILE_NOT_FOUND;
    got = fread(buffer, 1, sizeof buffer, f);
    fclose(f);
    if (got < 12 || memcmp(buffer, "RIFF", 4) || memcmp(buffer + 8, "AVI ", 4))
        return ERR_INVALID_FILE;
    for (i = 12; i + 48 <= got; i++)
        if (!memcmp(buffer + i, "avih", 4)) {
            const unsigned char *h = buffer + i + 8;
            d->microseconds_per_frame = le32(h);
            d->length = (long)((double)le32(h + 16) * d->microseconds_per_frame / 1000.0);
            d->width = le32(h + 32);
            d->height = le32(h + 36);
            return 0;
        }
    return ERR_INVALID_FILE;
}

static struct device *find(const char *alias)
{
    struct device *d;
    for (d = devices; d; d = d->next)
        if (!strcasecmp(d->alias, alias))
            return d;
    return NULL;
}

static long current_position(struct device *d)
{
    if (d->mode == PLAYING) {
        long p = d->position + (long)(now_ms() - d->started);
        long end = d->play_to >= 0 ? d->play_to : d->length;
        if (p >= end) {
            d->position = end;
            d->mode = STOPPED;
        } else
            return p;
    }
    return d->position;
}

static void close_device(struct device *d)
{
    struct device **p;
    for (p = &devices; *p; p = &(*p)->next)
        if (*p == d) {
            *p = d->next;
            free(d);
            return;
        }
}

static int reply(char *out, unsigned int size, const char *format, long value)
{
    if (out && size)
        snprintf(out, size, format, value);
    return 0;
}

static int number(const char *word, long *value)
{
    char *end;
    if (!word)
        return ERR_BAD_INTEGER;
    *value = strtol(word, &end, 10);
    return *end ? ERR_BAD_INTEGER : 0;
}

static int open_command(char *args)
{
    /* open <file> type <type> alias <name> [parent <hwnd> style child]; the file may hold
     * spaces, so it runs up to the last " type " or " alias ". */
    char *alias = strstr(args, " alias "), *type, *p;
    struct device *d;
    int error;

    if (!alias)
        return ERR_UNRECOGNIZED_KEYWORD;
    for (type = NULL, p = args; (p = strstr(p, " type ")) && p < alias; p++)
        type = p;
    *(type ? type : alias) = 0;
    alias = strtok(alias + 7, " ");
    if (!alias || !*args)
        return ERR_UNRECOGNIZED_KEYWORD;
    if (find(alias))
        return ERR_DUPLICATE_ALIAS;
    d = calloc(1, sizeof *d);
    if ((error = read_avi(args, d))) {
        free(d);
        return error;
    }
    snprintf(d->alias, sizeof d->alias, "%s", alias);
    d->volume = 1000;
    d->play_to = -1;
    d->window[2] = d->width;
    d->window[3] = d->height;
    d->next = devices;
    devices = d;
    return 0;
}

int mciSendStringA(const char *command, char *out, unsigned int size, void *callback)
{
    char line[1024];
    char *verb, *alias, *word;
    struct device *d;
    long value;
    int error;

    (void)callback;
    if (out && size)
        out[0] = 0;
    snprintf(line, sizeof line, "%s", command ? command : "");
    if (!strncasecmp(line, "open ", 5))
        return open_command(line + 5);
    verb = strtok(line, " ");
    alias = strtok(NULL, " ");
    if (!verb || !alias)
        return ERR_UNRECOGNIZED_COMMAND;
    if (!strcasecmp(verb, "close") && !strcasecmp(alias, "all")) {
        while (devices)
            close_device(devices);
        return 0;
    }
    if (!(d = find(alias)))
        return ERR_INVALID_DEVICE_NAME;
    word = strtok(NULL, " ");

    if (!strcasecmp(verb, "close")) {
        close_device(d);
        return 0;
    }
    if (!strcasecmp(verb, "set"))       /* only "time format milliseconds" is sent */
        return word && !strcasecmp(word, "time") ? 0 : ERR_UNRECOGNIZED_KEYWORD;
    if (!strcasecmp(verb, "play")) {
        d->position = current_position(d);
        d->play_to = -1;
        for (; word; word = strtok(NULL, " ")) {
            if ((error = number(strtok(NULL, " "), &value)))
                return error;
            if (!strcasecmp(word, "from"))
                d->position = value;
            else if (!strcasecmp(word, "to"))
                d->play_to = value;
            else
                return ERR_UNRECOGNIZED_KEYWORD;
        }
        d->started = now_ms();
        d->mode = PLAYING;
        return 0;
    }
    if (!strcasecmp(verb, "pause") || !strcasecmp(verb, "stop")) {
        d->position = current_position(d);
        d->mode = d->mode == PLAYING && !strcasecmp(verb, "pause") ? PAUSED : STOPPED;
        return 0;
    }
    if (!strcasecmp(verb, "resume")) {
        if (d->mode == PAUSED) {
            d->started = now_ms();
            d->mode = PLAYING;
        }
        return 0;
    }
    if (!strcasecmp(verb, "seek")) {
        if (!word || strcasecmp(word, "to") || (error = number(strtok(NULL, " "), &value)))
            return ERR_UNRECOGNIZED_KEYWORD;
        d->position = value < d->length ? value : d->length;
        d->mode = STOPPED;
        return 0;
    }
    if (!strcasecmp(verb, "setaudio")) {      /* setaudio <alias> volume to <n> */
        if (!word || strcasecmp(word, "volume") || !(word = strtok(NULL, " ")) || strcasecmp(word, "to"))
            return ERR_UNRECOGNIZED_KEYWORD;
        return number(strtok(NULL, " "), &d->volume);
    }
    if (!strcasecmp(verb, "put")) {           /* put <alias> window at x y w h */
        int i;
        if (!word || strcasecmp(word, "window") || !(word = strtok(NULL, " ")) || strcasecmp(word, "at"))
            return ERR_UNRECOGNIZED_KEYWORD;
        for (i = 0; i < 4; i++)
            if ((error = number(strtok(NULL, " "), &d->window[i])))
                return error;
        return 0;
    }
    if (!strcasecmp(verb, "where")) {
        if (!word || strcasecmp(word, "window"))
            return ERR_UNRECOGNIZED_KEYWORD;
        if (out && size)
            snprintf(out, size, "%ld %ld %ld %ld", d->window[0], d->window[1], d->window[2], d->window[3]);
        return 0;
    }
    if (!strcasecmp(verb, "status") && word) {
        if (!strcasecmp(word, "length"))
            return reply(out, size, "%ld", d->length);
        if (!strcasecmp(word, "position"))
            return reply(out, size, "%ld", current_position(d));
        if (!strcasecmp(word, "volume"))
            return reply(out, size, "%ld", d->volume);
        if (!strcasecmp(word, "mode")) {
            static const char *names[] = { "open", "stop", "play", "pause" };
            current_position(d);
            if (out && size)
                snprintf(out, size, "%s", names[d->mode]);
            return 0;
        }
        if (!strcasecmp(word, "frame"))       /* frames per second */
            return reply(out, size, "%ld", d->microseconds_per_frame ? 1000000 / d->microseconds_per_frame : 0);
        if (!strcasecmp(word, "frames"))      /* frames skipped: none, nothing is drawn */
            return reply(out, size, "%ld", 0);
    }
    return ERR_UNRECOGNIZED_KEYWORD;
}

int mciGetErrorStringA(unsigned int error, char *text, unsigned int size)
{
    const char *message;

    switch (error) {
    case ERR_BAD_INTEGER: message = "A number in the command is not valid."; break;
    case ERR_UNRECOGNIZED_KEYWORD: message = "The command holds a keyword that the device does not know."; break;
    case ERR_UNRECOGNIZED_COMMAND: message = "The command is not known."; break;
    case ERR_INVALID_DEVICE_NAME: message = "No device is open under this name."; break;
    case ERR_FILE_NOT_FOUND: message = "The file cannot be found."; break;
    case ERR_DUPLICATE_ALIAS: message = "A device is already open under this name."; break;
    case ERR_INVALID_FILE: message = "The file is not a movie that this device can read."; break;
    default: return 0;
    }
    if (text && size)
        snprintf(text, size, "%s", message);
    return 1;
}
