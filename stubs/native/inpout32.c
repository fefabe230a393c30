/* Stands in for inpout32.dll, the driver that reads and writes PC I/O ports such as the parallel
 * port (Inp32, Out32). The port registers are kept in memory: Out32 stores a byte, Inp32 returns the
 * byte last stored at that address. When INPOUT32_LOG names a file, every write is appended to it as
 * "port value" in hex, so PTT keying on the LPT port can be followed. */
#include <stdio.h>
#include <stdlib.h>

static unsigned char registers[65536];

void Out32(short portAddress, short data)
{
    const char *log = getenv("INPOUT32_LOG");
    registers[(unsigned short)portAddress] = (unsigned char)data;
    if (log && *log) {
        FILE *f = fopen(log, "a");
        if (f) {
            fprintf(f, "%X %02X\n", (unsigned short)portAddress, (unsigned char)data);
            fclose(f);
        }
    }
}

short Inp32(short portAddress)
{
    return registers[(unsigned short)portAddress];
}
