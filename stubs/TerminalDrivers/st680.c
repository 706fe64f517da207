/* Stand-in for ST680.DLL, the ST680 terminal's driver (see terminal.h): swipes are read from the
 * file named by ST680_SWIPES, or st680-swipes.txt in the working folder. */
#include <stdint.h>
#include "terminal.h"

#define FILE_NAME swipe_file("ST680_SWIPES", "st680-swipes.txt")

typedef struct {
    char stType[10];
    uint32_t Version;
    char stFPUserCount[10];
    uint16_t stHistoryCount;
    uint16_t stUserCount;
} HSF6000MachInfo;

#pragma pack(push, 1)
typedef struct {
    char stData[10];
    char stDate[10];
    char stTime[8];
    uint8_t stState;
} HSF6000History;
#pragma pack(pop)

int OpenComm(const char *conn, int timeout) { return terminal_open(conn, FILE_NAME); }
void CloseComm(const char *conn) { is_open = 0; }
void CloseAllComm(void) { is_open = 0; }
int GetErrorCode(void) { return error_code; }
int TimeOut(void) { return timed_out; }

void ReadMachInfo(uint16_t no, HSF6000MachInfo *info)
{
    if (!terminal_poll(FILE_NAME)) return;
    memset(info, 0, sizeof *info);
    strcpy(info->stType, "ST680");
    info->stHistoryCount = (uint16_t)unread_count();
    info->stUserCount = (uint16_t)cards_seen_count;
}

/* Hands out up to 130 unread records; a record with state 0 ends the bank. */
void ReadHistory(uint16_t no, HSF6000History *bank)
{
    int slot = 0;
    if (!terminal_poll(FILE_NAME)) return;
    memset(bank, 0, 130 * sizeof *bank);
    for (int i = 0; i < held_count && slot < 130; i++) {
        if (held[i].handed) continue;
        snprintf(bank[slot].stData, sizeof bank[slot].stData, "%s", held[i].card);
        snprintf(bank[slot].stDate, sizeof bank[slot].stDate, "%s", held[i].date);
        snprintf(bank[slot].stTime, sizeof bank[slot].stTime, "%.4s", held[i].time);
        bank[slot++].stState = 1;
        held[i].handed = 1;
    }
    forget_handed();
}
