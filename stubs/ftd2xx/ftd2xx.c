/*
 * STAND-IN for FTDI's D2XX driver (FTD2XX.DLL) and the CIM, the USB box that Hardware.vb drives,
 * with the firing modules behind it: a device that can't be had here. It holds only the functions
 * that the program calls, with the parameter types of its Declare lines.
 *
 * The bus is a plain text file named by the environment variable CIM_STUB_FILE, read again at
 * each call, so that the pickle switch and the ARM key can be changed while the program runs:
 *
 *     module 5 M32 1 2 10      module number (1-128), type, pins with a cue connected
 *     module 7 M144 a1 c4      M144 and M156 pins are a slat letter and a pin number
 *     pickle closed            or: pickle open
 *     arm off                  or: arm on
 *
 * Without the file the CIM is unplugged. Arms, disarms and fired pins are appended to the file
 * named by CIM_STUB_LOG, one line each: "arm 5", "disarm 5", "fire 7 c 4", "fire 5 - 10".
 *
 * Commands are frames of three bytes: address (module number + 127), line, command. One write
 * may hold several frames.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <ctype.h>

enum { OK = 0, INVALID_HANDLE = 1, DEVICE_NOT_FOUND = 2, IO_ERROR = 4 };
enum { NONE = 0, M32 = 1, M144 = 2, M156 = 3 };

static const char TYPE_REPLY[] = { 0, '(', ',', '*' };  /* command 8, no line selected */
static const char SLAT_COUNT[] = { 0, 0, 12, 13 };

/* What the file says. */
static int type[129];
static unsigned char connected[129][14][33];            /* [module][slat, 0 on an M32][pin] */
static int pickle_closed, arm_key_on;

/* What the modules hold between commands. */
static int armed[129], selected[129], slat[129], last_pin[129];
static unsigned long long pins[129];
static int opened, reply = -1;

static int load(void)
{
    const char *path = getenv("CIM_STUB_FILE");
    FILE *f = path ? fopen(path, "r") : NULL;
    char line[1024];
    if (!f)
        return 0;
    memset(type, 0, sizeof type);
    memset(connected, 0, sizeof connected);
    pickle_closed = arm_key_on = 0;
    while (fgets(line, sizeof line, f)) {
        char *word = strtok(line, " \t\r\n");
        if (!word)
            continue;
        if (!strcmp(word, "pickle")) {
            word = strtok(NULL, " \t\r\n");
            pickle_closed = word && !strcmp(word, "closed");
        } else if (!strcmp(word, "arm")) {
            word = strtok(NULL, " \t\r\n");
            arm_key_on = word && !strcmp(word, "on");
        } else if (!strcmp(word, "module")) {
            char *number = strtok(NULL, " \t\r\n"), *kind = strtok(NULL, " \t\r\n");
            int m = number ? atoi(number) : 0;
            if (m < 1 || m > 128 || !kind)
                continue;
            type[m] = !strcasecmp(kind, "M32") ? M32 : !strcasecmp(kind, "M144") ? M144
                    : !strcasecmp(kind, "M156") ? M156 : NONE;
            while ((word = strtok(NULL, " \t\r\n"))) {
                int s = 0, p;
                if (type[m] != M32)
                    s = tolower((unsigned char)*word++) - 'a' + 1;
                p = atoi(word);
                if (s >= 0 && s <= SLAT_COUNT[type[m]] && p >= 1 && p <= (type[m] == M32 ? 32 : 12))
                    connected[m][s][p] = 1;
            }
        }
    }
    fclose(f);
    return 1;
}

static void log_line(const char *what, int m, char slat_letter, int pin)
{
    const char *path = getenv("CIM_STUB_LOG");
    FILE *f = path ? fopen(path, "a") : NULL;
    if (!f)
        return;
    if (slat_letter)
        fprintf(f, "%s %d %c %d\n", what, m, slat_letter, pin);
    else
        fprintf(f, "%s %d\n", what, m);
    fclose(f);
}

static void clear_selection(int m)
{
    selected[m] = slat[m] = last_pin[m] = 0;
    pins[m] = 0;
}

/* The pin that a line names on this module, or -1: M32 lines 62-94 are pins 0-32, M144 and
 * M156 lines 63-74 are pins 1-12. */
static int pin_of_line(int m, int line)
{
    if (type[m] == M32)
        return line >= 62 && line <= 94 ? line - 62 : -1;
    return line >= 63 && line <= 74 ? line - 62 : -1;
}

static void fire(int m, int line)
{
    int p = pin_of_line(m, line);
    if (!armed[m] || p < 0 || (type[m] != M32 && (slat[m] < 1 || slat[m] > SLAT_COUNT[type[m]])))
        return;
    pins[m] |= 1ULL << p;
    for (p = 1; p <= 32; p++)
        if (pins[m] & (1ULL << p))
            log_line("fire", m, type[m] == M32 ? '-' : 'a' + slat[m] - 1, p);
}

static void command(int address, int line, int cmd)
{
    int m = address - 127, p;
    if (address == 127 && cmd == 3) {           /* reset all modules */
        for (m = 1; m <= 128; m++) {
            if (armed[m])
                log_line("disarm", m, 0, 0);
            armed[m] = 0;
            clear_selection(m);
        }
        return;
    }
    if (m < 1 || m > 128 || type[m] == NONE)
        return;                                 /* nobody answers at this address */
    switch (cmd) {
    case 0:                                     /* select a line */
        p = pin_of_line(m, line);
        if (p >= 0) {
            pins[m] |= 1ULL << p;
            last_pin[m] = p;
            selected[m] = 1;
        } else if (type[m] != M32 && line >= 75 && line <= 87) {
            slat[m] = line - 74;
            selected[m] = 1;
        }
        break;
    case 8:                                     /* module type, or continuity of the selected pin */
        if (!selected[m])
            reply = TYPE_REPLY[type[m]];
        else
            reply = TYPE_REPLY[type[m]] + connected[m][type[m] == M32 ? 0 : slat[m]][last_pin[m]];
        clear_selection(m);
        break;
    case 6:                                     /* power on; arms with the ARM key on */
        if (!armed[m] && arm_key_on) {
            armed[m] = 1;
            log_line("arm", m, 0, 0);
        }
        break;
    case 5:                                     /* power off and disarm */
        if (armed[m]) {
            armed[m] = 0;
            log_line("disarm", m, 0, 0);
        }
        break;
    case 4:                                     /* armed status */
        reply = armed[m] ? 31 : 30;
        break;
    case 2:                                     /* fire */
        fire(m, line);
        clear_selection(m);
        break;
    }
}

int FT_ListDevices(int index, char *serial, int flags)
{
    (void)index; (void)flags;
    if (!load())
        return DEVICE_NOT_FOUND;
    strcpy(serial, "CIM1");
    return OK;
}

int FT_OpenEx(const char *serial, int flags, int *handle)
{
    (void)serial; (void)flags;
    if (!load())
        return DEVICE_NOT_FOUND;
    opened = 1;
    *handle = 1;
    return OK;
}

int FT_Close(int handle)
{
    if (!opened || handle != 1)
        return INVALID_HANDLE;
    opened = 0;
    return OK;
}

static int handle_status(int handle)
{
    return opened && handle == 1 ? OK : INVALID_HANDLE;
}

int FT_SetBaudRate(int handle, int baud) { (void)baud; return handle_status(handle); }
int FT_SetDataCharacteristics(int handle, unsigned char bits, unsigned char stop, unsigned char parity)
{ (void)bits; (void)stop; (void)parity; return handle_status(handle); }
int FT_SetFlowControl(int handle, int flow, unsigned char xon, unsigned char xoff)
{ (void)flow; (void)xon; (void)xoff; return handle_status(handle); }
int FT_SetTimeouts(int handle, int read_ms, int write_ms) { (void)read_ms; (void)write_ms; return handle_status(handle); }

int FT_Purge(int handle, int mask)
{
    (void)mask;
    reply = -1;
    return handle_status(handle);
}

int FT_GetStatus(int handle, int *rx, int *tx, int *events)
{
    if (handle_status(handle) != OK || !load())
        return IO_ERROR;
    *rx = reply >= 0;
    *tx = *events = 0;
    return OK;
}

int FT_GetModemStatus(int handle, int *status)
{
    if (handle_status(handle) != OK || !load())
        return IO_ERROR;
    *status = pickle_closed ? 24704 : 24576;
    return OK;
}

int FT_Write(int handle, const char *buffer, int length, int *written)
{
    const unsigned char *b = (const unsigned char *)buffer;
    int i;
    if (handle_status(handle) != OK || !load())
        return IO_ERROR;
    reply = -1;
    for (i = 0; i + 3 <= length; i += 3)
        command(b[i], b[i + 1], b[i + 2]);
    *written = length;
    return OK;
}

int FT_Read(int handle, char *buffer, int length, int *read)
{
    if (handle_status(handle) != OK)
        return IO_ERROR;
    *read = 0;
    if (length >= 1 && reply >= 0) {
        buffer[0] = (char)reply;
        *read = 1;
        reply = -1;
    }
    return OK;
}
