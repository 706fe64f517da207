/* Stand-in for SF6000.DLL, the SF1000T terminal's driver (see terminal.h): swipes are read from
 * the file named by SF6000_SWIPES, or sf6000-swipes.txt in the working folder. Records handed out
 * by ReadHistory stay on the terminal until DeleteHistory. */
#include <stdint.h>
#include "terminal.h"

#define FILE_NAME swipe_file("SF6000_SWIPES", "sf6000-swipes.txt")

typedef struct {
    uint16_t stUserCount;
} HSF6000MachInfo;

typedef struct {
    uint32_t stCardNo;
    char stDate[10];
    char stTime[8];
    uint8_t stState;
} HSF6000History;

int OpenComm(const char *conn, int timeout) { return terminal_open(conn, FILE_NAME); }
void CloseComm(const char *conn) { is_open = 0; }
void CloseAllComm(void) { is_open = 0; }
int GetErrorCode(void) { return error_code; }
int TimeOut(void) { return timed_out; }

void ReadMachInfo(uint16_t no, HSF6000MachInfo *info)
{
    if (!terminal_poll(FILE_NAME)) return;
    info->stUserCount = (uint16_t)cards_seen_count;
}

/* Hands out up to 130 of the records the terminal holds, from the oldest, whether or not an
 * earlier call handed them out; a record with state 0 ends the bank. */
void ReadHistory(uint16_t no, HSF6000History *bank)
{
    int slot = 0;
    if (!terminal_poll(FILE_NAME)) return;
    memset(bank, 0, 130 * sizeof *bank);
    for (int i = 0; i < held_count && slot < 130; i++) {
        bank[slot].stCardNo = (uint32_t)strtoul(held[i].card, NULL, 10);
        snprintf(bank[slot].stDate, sizeof bank[slot].stDate, "%s", held[i].date);
        snprintf(bank[slot].stTime, sizeof bank[slot].stTime, "%s", held[i].time);
        bank[slot++].stState = 1;
        held[i].handed = 1;
    }
}

void DeleteHistory(uint16_t no)
{
    if (terminal_poll(FILE_NAME)) forget_handed();
}
