/* Stands in for PSKReporter.dll, the client library that reports received callsigns to the PSK
 * Reporter service. It sends nothing anywhere: it keeps the callsigns it is given and counts them for
 * ReporterGetStatistics. Strings are UTF-16, as the caller marshals them; record arguments are
 * NUL-separated "KEY\0VALUE\0...\0" lists ending with an empty key. */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>

#pragma pack(push, 1)
typedef struct {
    uint16_t serverAddress[256];
    uint16_t applicationId[32];
    int32_t connected;
    uint32_t recordsQueued;
    uint32_t recordsSent;
    uint32_t recordsFailed;
    uint32_t bytesSent;
    uint32_t reportsPending;
    uint16_t lastError[24];
    uint32_t uptimeSeconds;
    uint32_t lookupsServed;
    uint32_t cacheHits;
    uint32_t cacheMisses;
} ReporterStatistics;
#pragma pack(pop)

static ReporterStatistics stats;
static uint16_t (*seen)[32];
static size_t seenCount, seenSize;

/* Copies at most max-1 UTF-16 units of src (up to its NUL) to dst and ends dst with a NUL. */
static size_t copy16(uint16_t *dst, const uint16_t *src, size_t max)
{
    size_t n = 0;
    while (src && src[n] && n < max - 1) { dst[n] = src[n]; n++; }
    dst[n] = 0;
    return n;
}

static size_t length16(const uint16_t *s)
{
    size_t n = 0;
    while (s[n]) n++;
    return n;
}

static int equals16(const uint16_t *s, const char *ascii)
{
    while (*s && *ascii && *s == (uint16_t)(unsigned char)*ascii) { s++; ascii++; }
    return *s == 0 && *ascii == 0;
}

/* The value of key in a NUL-separated record, or NULL. */
static const uint16_t *find16(const uint16_t *record, const char *key)
{
    while (record && *record) {
        const uint16_t *value = record + length16(record) + 1;
        if (equals16(record, key)) return value;
        record = value + length16(value) + 1;
    }
    return NULL;
}

static void append16(uint16_t *dst, size_t *at, size_t max, const char *ascii)
{
    while (*ascii && *at < max - 1) dst[(*at)++] = (uint16_t)(unsigned char)*ascii++;
    dst[*at] = 0;
}

int ReporterInitialize(const uint16_t *hostname, const uint16_t *port)
{
    size_t at = copy16(stats.serverAddress, hostname, 256);
    append16(stats.serverAddress, &at, 256, ":");
    while (port && *port && at < 255) stats.serverAddress[at++] = *port++;
    stats.serverAddress[at] = 0;
    stats.connected = 1;
    return 0;
}

int ReporterTickle(void)
{
    return stats.connected ? 0 : 1;
}

int ReporterSeenCallsign(const uint16_t *remoteInformation, const uint16_t *localInformation, int flags)
{
    const uint16_t *call = find16(remoteInformation, "CALL");
    const uint16_t *program = find16(localInformation, "PROGRAMID");
    size_t i;
    (void)flags;
    if (!call || !*call) return 1;
    if (program) copy16(stats.applicationId, program, 32);
    stats.recordsQueued++;
    for (i = 0; i < seenCount; i++) {
        if (memcmp(seen[i], call, (length16(call) + 1) * sizeof(uint16_t)) == 0) {
            stats.cacheHits++;
            return 0;
        }
    }
    if (seenCount == seenSize) {
        seenSize = seenSize ? seenSize * 2 : 64;
        seen = realloc(seen, seenSize * sizeof *seen);
    }
    copy16(seen[seenCount++], call, 32);
    stats.cacheMisses++;
    stats.reportsPending = (uint32_t)seenCount;
    return 0;
}

int ReporterGetInformation(uint16_t *buffer, int size)
{
    size_t at = 0;
    char count[32];
    char *p = count + sizeof count - 1;
    size_t n = seenCount;
    if (size <= 0) return 1;
    *p = 0;
    do { *--p = (char)('0' + n % 10); n /= 10; } while (n);
    append16(buffer, &at, (size_t)size, stats.connected ? "Connected to " : "Not connected");
    if (stats.connected) {
        const uint16_t *s = stats.serverAddress;
        while (*s && at < (size_t)size - 1) buffer[at++] = *s++;
        buffer[at] = 0;
    }
    append16(buffer, &at, (size_t)size, ", callsigns seen: ");
    append16(buffer, &at, (size_t)size, p);
    return 0;
}

int ReporterUninitialize(void)
{
    stats.connected = 0;
    return 0;
}

int ReporterGetStatistics(ReporterStatistics *buffer, int size)
{
    if (size < (int)sizeof(ReporterStatistics)) return 1;
    memcpy(buffer, &stats, sizeof stats);
    return 0;
}
