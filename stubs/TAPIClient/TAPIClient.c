/* Stand-in for TAPIClient.dll, the native client of the TAPI phone line, which is not to be had
 * here. The line is a text file named by the environment variable TAPICLIENT_LINE: each line
 * appended to it is one call event, "NUMBER" for a ring (200) or "CODE NUMBER" for another code.
 * Built as libTAPIClient.so, which Mono loads for "TAPIClient.dll". */
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

enum { MSG_RING = 200, MSG_SUCCES = 100, MSG_LINEOPEN_ERROR = 2, MSG_PROVIDERNOTFOUND_ERROR = 3 };

typedef void (*callback_t)(char *number, int64_t code);

static callback_t callback;
static FILE *line;
static pthread_t follower;
static volatile int running;

/* The add-in frees each number with Marshal.FreeBSTR: under Mono on Linux that frees the block
 * that starts 4 bytes (the length) before the text. */
static char *bstr(const char *text)
{
    uint32_t len = strlen(text);
    char *block = malloc(sizeof len + len + 1);
    memcpy(block, &len, sizeof len);
    memcpy(block + sizeof len, text, len + 1);
    return block + sizeof len;
}

static void event(char *text)
{
    char number[256];
    long code = MSG_RING;
    text[strcspn(text, "\r\n")] = 0;
    if (sscanf(text, "%ld %255s", &code, number) != 2) {
        code = MSG_RING;
        if (sscanf(text, "%255s", number) != 1)
            return;
    }
    callback(bstr(number), code);
}

static void *follow(void *unused)
{
    char text[512];
    size_t used = 0;
    (void)unused;
    while (running) {
        if (fgets(text + used, sizeof text - used, line)) {
            used = strlen(text);
            if (text[used - 1] == '\n' || used == sizeof text - 1) {
                event(text);
                used = 0;
            }
        } else {
            clearerr(line);
            usleep(50000);
        }
    }
    return NULL;
}

const char *startSpy(callback_t fun, int64_t *msg)
{
    const char *path = getenv("TAPICLIENT_LINE");
    if (!path || !*path) {
        *msg = MSG_PROVIDERNOTFOUND_ERROR;
        return "TAPIClient: no line, TAPICLIENT_LINE is not set";
    }
    if (running)
        return "TAPIClient: line already open";
    line = fopen(path, "r");
    if (!line) {
        *msg = MSG_LINEOPEN_ERROR;
        return "TAPIClient: the line file cannot be opened";
    }
    fseek(line, 0, SEEK_END);
    callback = fun;
    running = 1;
    pthread_create(&follower, NULL, follow, NULL);
    *msg = MSG_SUCCES;
    return "TAPIClient: line open";
}

const char *stopSpy(void)
{
    if (!running)
        return "TAPIClient: line not open";
    running = 0;
    pthread_join(follower, NULL);
    fclose(line);
    return "TAPIClient: line closed";
}
