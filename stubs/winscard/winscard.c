/* Stand-in for the PC/SC library (winscard.dll) with one NFC reader and one NXP NTAG21x tag.
 * It is not a real reader: it exists so that the program can run where neither a reader nor
 * the Windows library is present. Mono loads it as libwinscard.so for the program's
 * Lib "winscard.dll" declarations.
 *
 * WINSCARD_STUB_TAG names a file. Unset: no reader is attached. Set: one reader is attached,
 * and a tag lies on it while the file exists. The file is the tag's whole memory, four bytes a
 * page; its size makes the chip (80 NTAG210, 164 NTAG212, 180 NTAG213, 540 NTAG215,
 * 924 NTAG216). Any other size is a tag that is no NTAG and refuses GET_VERSION.
 * The static lock bits of page 2 (bytes 2 and 3) lock pages 3 to 15 against writes, as on a real
 * tag. Commands are those of an ACR122U reader. Page writes and LED/buzzer commands print a line
 * to stderr. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define SCARD_S_SUCCESS 0
#define SCARD_E_INVALID_HANDLE ((int32_t)0x80100003)
#define SCARD_E_INSUFFICIENT_BUFFER ((int32_t)0x80100008)
#define SCARD_E_UNKNOWN_READER ((int32_t)0x80100009)
#define SCARD_E_PROTO_MISMATCH ((int32_t)0x8010000F)
#define SCARD_E_NO_READERS_AVAILABLE ((int32_t)0x8010002E)
#define SCARD_W_REMOVED_CARD ((int32_t)0x80100069)
#define SCARD_SHARE_DIRECT 3
#define IOCTL_SCARD_ESCAPE (0x310000 + 3500 * 4)

static const char READER_NAME[] = "Stand-in NFC Reader 0";
static intptr_t open_card = 0, next_card = 0x100;
static int open_direct = 0;

typedef struct { uint32_t dwProtocol, cbPciLength; } SCARD_IO_REQUEST;

static const char *tag_path(void) { return getenv("WINSCARD_STUB_TAG"); }

/* Reads the whole tag file into mem; returns its size, or -1 when no tag lies on the reader. */
static long read_tag(unsigned char *mem, long max) {
    const char *path = tag_path();
    FILE *f = path ? fopen(path, "rb") : NULL;
    if (!f) return -1;
    long n = (long)fread(mem, 1, max, f);
    fclose(f);
    return n;
}

static int write_page(int page, const unsigned char *data) {
    FILE *f = fopen(tag_path(), "r+b");
    if (!f) return -1;
    fseek(f, page * 4L, SEEK_SET);
    size_t n = fwrite(data, 1, 4, f);
    fclose(f);
    fprintf(stderr, "winscard stub: page %02X <- %02X %02X %02X %02X\n", page, data[0], data[1], data[2], data[3]);
    return n == 4 ? 0 : -1;
}

int32_t SCardEstablishContext(uint32_t scope, const void *r1, const void *r2, intptr_t *context) {
    *context = 1;
    return SCARD_S_SUCCESS;
}

/* Multi-string of reader names ending in two NULs; a NULL buffer asks for the length. */
int32_t SCardListReadersA(intptr_t context, const char *groups, char *readers, uint32_t *length) {
    uint32_t need = sizeof READER_NAME + 1;
    if (!tag_path()) return SCARD_E_NO_READERS_AVAILABLE;
    if (readers && *length < need) return SCARD_E_INSUFFICIENT_BUFFER;
    if (readers) { memcpy(readers, READER_NAME, sizeof READER_NAME); readers[need - 1] = 0; }
    *length = need;
    return SCARD_S_SUCCESS;
}

int32_t SCardConnectA(intptr_t context, const char *reader, uint32_t share, uint32_t protocols,
                      intptr_t *card, uint32_t *protocol) {
    unsigned char mem[4];
    if (!tag_path() || strcmp(reader, READER_NAME) != 0) return SCARD_E_UNKNOWN_READER;
    if (share != SCARD_SHARE_DIRECT && read_tag(mem, 0) < 0) return SCARD_W_REMOVED_CARD;
    open_card = *card = next_card++;
    open_direct = share == SCARD_SHARE_DIRECT;
    *protocol = open_direct ? 0 : 2; /* T=1 */
    return SCARD_S_SUCCESS;
}

int32_t SCardDisconnect(intptr_t card, uint32_t disposition) {
    if (card == 0 || card != open_card) return SCARD_E_INVALID_HANDLE;
    open_card = 0;
    return SCARD_S_SUCCESS;
}

static int locked(const unsigned char *mem, int page) {
    return page >= 3 && page <= 15 && (mem[10 + page / 8] >> (page % 8) & 1);
}

static const unsigned char STORAGE_SIZE[][2] = { {80 / 4, 0x0B}, {164 / 4, 0x0E}, {180 / 4, 0x0F}, {540 / 4, 0x11}, {924 / 4, 0x13} };

/* Builds the answer to one command into out (data then status word); returns its length. */
static uint32_t answer(const unsigned char *in, uint32_t len, unsigned char *out, long size, unsigned char *mem) {
    int pages = (int)(size / 4);
    static const unsigned char GET_VERSION[] = {0xFF, 0x00, 0x00, 0x00, 0x03, 0xD4, 0x42, 0x60};
    if (len == 5 && in[0] == 0xFF && in[1] == 0xCA && in[2] == 0 && in[3] == 0 && size >= 8) {
        memcpy(out, mem, 3);
        memcpy(out + 3, mem + 4, 4);
        out[7] = 0x90; out[8] = 0;
        return 9;
    }
    if (len == 5 && in[0] == 0xFF && in[1] == 0xB0 && in[2] == 0 && in[4] == 0x10 && in[3] < pages) {
        for (int i = 0; i < 16; i++) out[i] = mem[((in[3] + i / 4) % pages) * 4 + i % 4];
        out[16] = 0x90; out[17] = 0;
        return 18;
    }
    if (len == 9 && in[0] == 0xFF && in[1] == 0xD6 && in[2] == 0 && in[4] == 4 && in[3] > 1 && in[3] < pages
        && !locked(mem, in[3]) && write_page(in[3], in + 5) == 0) {
        out[0] = 0x90; out[1] = 0;
        return 2;
    }
    if (len == sizeof GET_VERSION && memcmp(in, GET_VERSION, len) == 0) {
        for (unsigned i = 0; i < sizeof STORAGE_SIZE / 2; i++) {
            if (STORAGE_SIZE[i][0] != pages || size % 4) continue;
            const unsigned char reply[] = {0xD5, 0x43, 0x00, 0x00, 0x04, 0x04, i < 2 ? 0x01 : 0x02, 0x01, 0x00,
                                           STORAGE_SIZE[i][1], 0x03, 0x90, 0x00};
            memcpy(out, reply, sizeof reply);
            return sizeof reply;
        }
    }
    out[0] = 0x63; out[1] = 0;
    return 2;
}

int32_t SCardTransmit(intptr_t card, const SCARD_IO_REQUEST *send_pci, const unsigned char *in, uint32_t in_len,
                      SCARD_IO_REQUEST *recv_pci, unsigned char *out, uint32_t *out_len) {
    unsigned char mem[1024], reply[20];
    if (card == 0 || card != open_card) return SCARD_E_INVALID_HANDLE;
    if (open_direct) return SCARD_E_PROTO_MISMATCH;
    long size = read_tag(mem, sizeof mem);
    if (size < 0) return SCARD_W_REMOVED_CARD;
    uint32_t n = answer(in, in_len, reply, size, mem);
    if (*out_len < n) return SCARD_E_INSUFFICIENT_BUFFER;
    memcpy(out, reply, n);
    *out_len = n;
    return SCARD_S_SUCCESS;
}

/* Escape command FF 00 40 state 04 T1 T2 repetitions buzzer: the LED's final state and the beep. */
int32_t SCardControl(intptr_t card, uint32_t code, const unsigned char *in, uint32_t in_len,
                     unsigned char *out, uint32_t out_len, uint32_t *returned) {
    static const char *COLOUR[] = {"off", "red", "green", "yellow"};
    if (card == 0 || card != open_card) return SCARD_E_INVALID_HANDLE;
    if (code != IOCTL_SCARD_ESCAPE || in_len != 9 || in[0] != 0xFF || in[1] != 0 || in[2] != 0x40 || out_len < 2)
        return SCARD_E_PROTO_MISMATCH;
    fprintf(stderr, "winscard stub: LED %s%s\n", COLOUR[in[3] & 3], in[8] ? ", beep" : "");
    out[0] = 0x90; out[1] = in[3] & 3;
    *returned = 2;
    return SCARD_S_SUCCESS;
}
