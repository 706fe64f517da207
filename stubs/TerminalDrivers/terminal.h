/* Stand-in for a network attendance terminal, shared by the ST680 and SF1000T driver stand-ins.
 * There is no device: swipes come from a text file (one card number a line), each stamped with
 * the date and time at which it is read. OpenComm("tcp,<ip>,<port>") succeeds when that file
 * exists; records read are held until handed out by ReadHistory. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <sys/stat.h>

#define MAX_HELD 4096
#define NOT_OPEN 1
#define NO_SWIPE_FILE 2

typedef struct { char card[32]; char date[9]; char time[7]; int handed; } record;

static record held[MAX_HELD];
static int held_count;
static long read_offset;
static int is_open, timed_out, error_code;
static char cards_seen[MAX_HELD][32];
static int cards_seen_count;
static ino_t swipe_file_id;

static const char *swipe_file(const char *variable, const char *fallback)
{
    const char *path = getenv(variable);
    return path && *path ? path : fallback;
}

static int well_formed(const char *conn)
{
    char ip[64];
    int port;
    char rest;
    return conn && sscanf(conn, "tcp,%63[^,],%d%c", ip, &port, &rest) == 2 && port > 0 && port < 65536;
}

static int terminal_open(const char *conn, const char *file)
{
    FILE *f = fopen(file, "r");
    timed_out = 0;
    error_code = 0;
    if (!well_formed(conn) || !f) {
        error_code = f ? NOT_OPEN : NO_SWIPE_FILE;
        if (f) fclose(f);
        is_open = 0;
        return -1;
    }
    fclose(f);
    struct stat info;
    if (stat(file, &info) == 0 && info.st_ino != swipe_file_id) {
        /* Another swipe file: another terminal, holding nothing yet. */
        swipe_file_id = info.st_ino;
        read_offset = held_count = cards_seen_count = 0;
    }
    is_open = 1;
    return 0;
}

static void remember_card(const char *card)
{
    for (int i = 0; i < cards_seen_count; i++)
        if (strcmp(cards_seen[i], card) == 0) return;
    if (cards_seen_count < MAX_HELD) strcpy(cards_seen[cards_seen_count++], card);
}

/* A call on the terminal: reads the swipes added to the file since the last call. */
static int terminal_poll(const char *file)
{
    FILE *f;
    char line[256];
    timed_out = 1;
    error_code = NOT_OPEN;
    if (!is_open) return 0;
    f = fopen(file, "r");
    if (!f) { error_code = NO_SWIPE_FILE; return 0; }
    fseek(f, read_offset, SEEK_SET);
    while (fgets(line, sizeof line, f)) {
        time_t now = time(NULL);
        struct tm *t = localtime(&now);
        size_t n = strcspn(line, "\r\n");
        if (line[n] == 0) break;   /* a line still being written */
        read_offset = ftell(f);
        line[n] = 0;
        if (n == 0 || held_count >= MAX_HELD) continue;
        record *r = &held[held_count++];
        snprintf(r->card, sizeof r->card, "%s", line);
        strftime(r->date, sizeof r->date, "%Y%m%d", t);
        strftime(r->time, sizeof r->time, "%H%M%S", t);
        r->handed = 0;
        remember_card(r->card);
    }
    fclose(f);
    timed_out = 0;
    error_code = 0;
    return 1;
}

static int unread_count(void)
{
    int n = 0;
    for (int i = 0; i < held_count; i++) n += !held[i].handed;
    return n;
}

/* Forgets the records already handed out. */
static void forget_handed(void)
{
    int kept = 0;
    for (int i = 0; i < held_count; i++)
        if (!held[i].handed) held[kept++] = held[i];
    held_count = kept;
}
