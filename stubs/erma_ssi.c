/* Stand-in for the SSI card's driver ERMA_SSI.DLL, a Windows DLL that is not to be had here.
 * It serves the calls that SSI Simple makes, on a card that the user describes in the text file
 * named by the environment variable ERMA_SSI_CARD. One line an encoder: its number (1 to 16), its
 * MT bits, its ST bits, then its readings MT:ST, oldest first, e.g. "1 12 13 5:100 6:200".
 * The file is read again on each status request and by SSIConfEncoder, so editing it plugs,
 * unplugs or turns encoders. Error codes, status bits and types are those of src/Hardware.vb;
 * SSISImple.exe.config maps the declared names (_SSIInit@0, ...) to these. */
#include <stdio.h>
#include <stdlib.h>

enum { SSI_ERR_OK = 0, SSI_ERR_ALREADYOPEN = 1, SSI_ERR_NOTOPEN = 2, SSI_ERR_NOCARD = 3,
       SSI_ERR_WRONGVALUE = 10, SSI_ERR_DEVICERUNNING = 11, SSI_ERR_DEVICESTOPPED = 12,
       SSI_ERR_NOTPRESENT = 13, SSI_ERR_NOENCODER = 15 };
enum { PRESENT = 1, STARTED = 2, STOPPED = 4 };
enum { NO_ENCODER = 0, GENERIC_SSI = 100 };
enum { ENCODERS = 16, MAXREADINGS = 256 };

typedef struct { int MT, ST; } SSIValue;
typedef struct { unsigned char MT, ST; } SSIBits;

static struct {
    int listed, count, started;     /* listed and its readings come from the card file */
    SSIBits line, found;            /* the file's bits, and those that SSIAutoConf found */
    SSIValue readings[MAXREADINGS];
    short type;
} enc[ENCODERS];
static int cardopen;

/* Reads the card file into enc; 0 when there is no such file. */
static int readcard(void)
{
    const char *path = getenv("ERMA_SSI_CARD");
    FILE *f = path ? fopen(path, "r") : NULL;
    char text[4096];
    int i, nr, mt, st, used;

    for (i = 0; i < ENCODERS; i++)
        enc[i].listed = 0;
    if (!f)
        return 0;
    while (fgets(text, sizeof text, f)) {
        char *p = text;
        if (sscanf(p, "%d %d %d%n", &nr, &mt, &st, &used) != 3 || nr < 1 || nr > ENCODERS)
            continue;
        i = nr - 1;
        enc[i].listed = 1;
        enc[i].line.MT = mt;
        enc[i].line.ST = st;
        enc[i].count = 0;
        for (p += used; enc[i].count < MAXREADINGS; p += used, enc[i].count++)
            if (sscanf(p, " %d:%d%n", &enc[i].readings[enc[i].count].MT,
                       &enc[i].readings[enc[i].count].ST, &used) != 2)
                break;
    }
    fclose(f);
    return 1;
}

/* The index of the single encoder whose EncoderNr bit is given, or -1. */
static int encoder(short nr)
{
    int i;
    for (i = 0; i < ENCODERS; i++)
        if ((unsigned short)nr == 1u << i)
            return i;
    return -1;
}

#define FLAGGED(flags, i) (((unsigned short)(flags) >> (i)) & 1)
#define CHECK(nr, i) if (!cardopen) return SSI_ERR_NOTOPEN; if ((i = encoder(nr)) < 0) return SSI_ERR_WRONGVALUE

unsigned char SSIInit(void)
{
    int i;
    if (cardopen)
        return SSI_ERR_ALREADYOPEN;
    if (!readcard())
        return SSI_ERR_NOCARD;
    for (i = 0; i < ENCODERS; i++) {
        enc[i].started = 0;
        enc[i].type = NO_ENCODER;
        enc[i].found.MT = enc[i].found.ST = 0;
    }
    cardopen = 1;
    return SSI_ERR_OK;
}

unsigned char SSIDeInit(void)
{
    if (!cardopen)
        return SSI_ERR_NOTOPEN;
    cardopen = 0;
    return SSI_ERR_OK;
}

unsigned char SSIAutoConf(short flags)
{
    int i;
    unsigned char err = SSI_ERR_OK;
    if (!cardopen)
        return SSI_ERR_NOTOPEN;
    for (i = 0; i < ENCODERS; i++)
        if (FLAGGED(flags, i)) {
            if (!enc[i].listed) {
                err = SSI_ERR_NOTPRESENT;
                continue;
            }
            enc[i].type = GENERIC_SSI;
            enc[i].found = enc[i].line;
        }
    return err;
}

unsigned char SSIConfEncoder(short flags)
{
    if (!cardopen)
        return SSI_ERR_NOTOPEN;
    readcard();
    return SSIAutoConf(flags);
}

unsigned char SSIGetStatus(short nr, unsigned char *status)
{
    int i;
    CHECK(nr, i);
    readcard();
    *status = (enc[i].listed ? PRESENT : 0) | (enc[i].started ? STARTED : STOPPED);
    return SSI_ERR_OK;
}

unsigned char SSIStart(short flags)
{
    int i;
    unsigned char err = SSI_ERR_OK;
    if (!cardopen)
        return SSI_ERR_NOTOPEN;
    for (i = 0; i < ENCODERS; i++)
        if (FLAGGED(flags, i)) {
            if (enc[i].started)
                err = SSI_ERR_DEVICERUNNING;
            enc[i].started = 1;
        }
    return err;
}

unsigned char SSIStop(short flags)
{
    int i;
    if (!cardopen)
        return SSI_ERR_NOTOPEN;
    for (i = 0; i < ENCODERS; i++)
        if (FLAGGED(flags, i))
            enc[i].started = 0;
    return SSI_ERR_OK;
}

unsigned char SSIGetEncoderType(short nr, short *type)
{
    int i;
    CHECK(nr, i);
    *type = enc[i].type;
    return enc[i].type == NO_ENCODER ? SSI_ERR_NOENCODER : SSI_ERR_OK;
}

unsigned char SSISetEncoderType(short nr, short type)
{
    int i;
    CHECK(nr, i);
    enc[i].type = type;
    return SSI_ERR_OK;
}

unsigned char SSIGetResolution(short nr, SSIBits *resolution)
{
    int i;
    CHECK(nr, i);
    *resolution = enc[i].found;
    return SSI_ERR_OK;
}

unsigned char SSIGetSSIValues(short nr, SSIValue *buffer, int size, int *n)
{
    int i, k;
    CHECK(nr, i);
    if (!enc[i].listed)
        return SSI_ERR_NOTPRESENT;
    if (!enc[i].started)
        return SSI_ERR_DEVICESTOPPED;
    for (k = 0; k < enc[i].count && k < size; k++)
        buffer[k] = enc[i].readings[k];
    *n = k;
    return SSI_ERR_OK;
}
