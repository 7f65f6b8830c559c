/* Stand-in for the Windows multimedia library (winmm.dll), built as libwinmm.so next to
 * QuameVo.exe so that Mono finds it for Lib "winmm.dll". It handles only the MCI commands the
 * program sends to learn a WAV file's length:
 *   open "<file>"             remembers the file
 *   status "<file>" length    the play length in milliseconds, as text
 *   close "<file>"            forgets it
 * On any failure it returns non-zero and writes nothing back. */
#include <stdio.h>
#include <string.h>
#include <stdint.h>

static char opened[4096];

static uint32_t le32(const unsigned char *p) { return p[0] | p[1] << 8 | p[2] << 16 | (uint32_t)p[3] << 24; }

/* data size x 1000 / bytes per second, or -1 when the file is not a readable WAV file */
static long wav_length(const char *file)
{
    unsigned char h[12], c[8], fmt[16];
    uint32_t rate = 0;
    long result = -1;
    FILE *f = fopen(file, "rb");
    if (!f) return -1;
    if (fread(h, 1, 12, f) == 12 && !memcmp(h, "RIFF", 4) && !memcmp(h + 8, "WAVE", 4)) {
        while (fread(c, 1, 8, f) == 8) {
            uint32_t size = le32(c + 4);
            if (!memcmp(c, "fmt ", 4) && size >= 16) {
                if (fread(fmt, 1, 16, f) != 16) break;
                rate = le32(fmt + 8);
                size -= 16;
            } else if (!memcmp(c, "data", 4)) {
                if (rate) result = (long)((uint64_t)size * 1000 / rate);
                break;
            }
            if (fseek(f, size + (size & 1), SEEK_CUR)) break;
        }
    }
    fclose(f);
    return result;
}

/* the quoted file name after the command word, into name; the rest of the line after it */
static const char *quoted(const char *command, const char *word, char *name, size_t n)
{
    size_t w = strlen(word);
    const char *end;
    if (strncmp(command, word, w) || command[w] != ' ' || command[w + 1] != '"') return NULL;
    command += w + 2;
    end = strchr(command, '"');
    if (!end || (size_t)(end - command) >= n) return NULL;
    memcpy(name, command, end - command);
    name[end - command] = 0;
    return end + 1;
}

int mciSendString(const char *command, char *returnString, int returnLength, void *hwndCallback)
{
    char name[sizeof opened], text[24];
    const char *rest;
    long length;
    (void)hwndCallback;
    if (!command) return 1;
    if ((rest = quoted(command, "open", name, sizeof name)) && !*rest) {
        FILE *f = fopen(name, "rb");
        if (!f) return 1;
        fclose(f);
        strcpy(opened, name);
        return 0;
    }
    if ((rest = quoted(command, "close", name, sizeof name)) && !*rest) {
        if (strcmp(opened, name)) return 1;
        opened[0] = 0;
        return 0;
    }
    if ((rest = quoted(command, "status", name, sizeof name)) && !strcmp(rest, " length")) {
        if (!*opened || strcmp(opened, name) || (length = wav_length(name)) < 0) return 1;
        if (!returnString || snprintf(text, sizeof text, "%ld", length) >= returnLength) return 1;
        strcpy(returnString, text);
        return 0;
    }
    return 1;
}
