/*
 * Replacement for the native archive client DbCSArchive.dll and its DbArchive server, which can't be
 * had. Only the calls that BLOBTypeManager makes are here. The server's BLOB MIME type table is a plain
 * text file, one for each server name and port, named dbarchive-<server>-<port>.txt, in the folder that
 * the environment variable DBARCHIVE_DATA names (the working folder when it is unset). Each line of the
 * table is "type<TAB>hidden<TAB>extension<TAB>MIME type"; lines starting with # are comments.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

#define MAX_CONNECTIONS 64
#define MAX_MIME 255
#define MAX_EXTENSION 63
#define ERR_SIZE 1024
#define TEXT_SIZE 1024

/* The codes of MainForm.LoginFailReasonType that this replacement gives. */
#define INVALID_ARGS 6
#define COMMS_ERROR 7

typedef struct {
    unsigned type;
    int hidden;
    char extension[4 * MAX_EXTENSION + 1];
    char mime[4 * MAX_MIME + 1];
} BlobType;

typedef struct {
    int open;
    int session;
    char server[256];
    int port;
} Connection;

static Connection connections[MAX_CONNECTIONS];
static int nextSession = 1;

/* The client's array, filled by DbCSGetBLOBMimeArray and read by the GetBMS calls. */
static BlobType *mimeArray;
static int mimeCount;

static Connection *connectionOf(int handle)
{
    if (handle < 1 || handle > MAX_CONNECTIONS || !connections[handle - 1].open)
        return NULL;
    return &connections[handle - 1];
}

static int isThisMachine(const char *server)
{
    char host[256];
    if (strcasecmp(server, "localhost") == 0 || strcmp(server, "127.0.0.1") == 0)
        return 1;
    return gethostname(host, sizeof host) == 0 && strcasecmp(server, host) == 0;
}

static void tablePath(const Connection *c, char *path, size_t size)
{
    const char *folder = getenv("DBARCHIVE_DATA");
    snprintf(path, size, "%s/dbarchive-%s-%d.txt", folder && *folder ? folder : ".", c->server, c->port);
}

/* Reads the connection's table; a missing file is an empty table. Returns the count, -1 on error. */
static int readTable(const Connection *c, BlobType **types)
{
    char path[4096], line[8192];
    int count = 0, capacity = 16;
    FILE *file;
    tablePath(c, path, sizeof path);
    *types = malloc(capacity * sizeof(BlobType));
    if (*types == NULL)
        return -1;
    file = fopen(path, "r");
    if (file == NULL)
        return 0;
    while (fgets(line, sizeof line, file)) {
        BlobType t;
        char *hidden, *extension, *mime;
        line[strcspn(line, "\r\n")] = '\0';
        if (line[0] == '#' || line[0] == '\0')
            continue;
        hidden = strchr(line, '\t');
        extension = hidden ? strchr(hidden + 1, '\t') : NULL;
        mime = extension ? strchr(extension + 1, '\t') : NULL;
        if (mime == NULL)
            continue;
        t.type = (unsigned)strtoul(line, NULL, 10);
        t.hidden = atoi(hidden + 1) != 0;
        *mime = '\0';
        snprintf(t.extension, sizeof t.extension, "%s", extension + 1);
        snprintf(t.mime, sizeof t.mime, "%s", mime + 1);
        if (count == capacity) {
            BlobType *grown = realloc(*types, 2 * capacity * sizeof(BlobType));
            if (grown == NULL) {
                fclose(file);
                return -1;
            }
            *types = grown;
            capacity *= 2;
        }
        (*types)[count++] = t;
    }
    fclose(file);
    return count;
}

static int writeTable(const Connection *c, const BlobType *types, int count, char *errBuf)
{
    char path[4096];
    int i;
    FILE *file;
    tablePath(c, path, sizeof path);
    file = fopen(path, "w");
    if (file == NULL) {
        snprintf(errBuf, ERR_SIZE, "Cannot write the type table %.900s", path);
        return -1;
    }
    fprintf(file, "# DbArchive replacement: BLOB MIME type table of server %s port %d\n", c->server, c->port);
    fprintf(file, "# type\thidden\textension\tMIME type\n");
    for (i = 0; i < count; i++)
        fprintf(file, "%u\t%d\t%s\t%s\n", types[i].type, types[i].hidden, types[i].extension, types[i].mime);
    fclose(file);
    return 0;
}

/* Counts characters, not bytes: the strings arrive as UTF-8. */
static size_t characters(const char *text)
{
    size_t n = 0;
    for (; *text; text++)
        if ((*text & 0xC0) != 0x80)
            n++;
    return n;
}

/* Empty when the values fit the table, else the reason. */
static int checkValues(const char *mime, const char *extension, char *errBuf)
{
    if (mime == NULL || extension == NULL || *mime == '\0' || *extension == '\0')
        snprintf(errBuf, ERR_SIZE, "A MIME type and an extension are required");
    else if (characters(mime) > MAX_MIME)
        snprintf(errBuf, ERR_SIZE, "The MIME type is longer than %d characters", MAX_MIME);
    else if (characters(extension) > MAX_EXTENSION)
        snprintf(errBuf, ERR_SIZE, "The extension is longer than %d characters", MAX_EXTENSION);
    else if (strpbrk(mime, "\t\r\n") || strpbrk(extension, "\t\r\n"))
        snprintf(errBuf, ERR_SIZE, "The MIME type and the extension cannot hold tabs or line breaks");
    else
        return 0;
    return 1;
}

/* Reads the connection's table; NULL with the reason when the connection is bad. */
static Connection *openTable(int connection, BlobType **types, int *count, char *errBuf)
{
    Connection *c = connectionOf(connection);
    if (c == NULL) {
        snprintf(errBuf, ERR_SIZE, "Not connected to a DbArchive server");
        return NULL;
    }
    *count = readTable(c, types);
    if (*count < 0) {
        free(*types);
        snprintf(errBuf, ERR_SIZE, "Cannot read the type table");
        return NULL;
    }
    return c;
}

static BlobType *findType(BlobType *types, int count, unsigned type)
{
    int i;
    for (i = 0; i < count; i++)
        if (types[i].type == type)
            return &types[i];
    return NULL;
}

int DbCSConnect(const char *server, int port)
{
    int i;
    if (server == NULL || !isThisMachine(server) || port <= 0)
        return 0;
    for (i = 0; i < MAX_CONNECTIONS; i++) {
        if (!connections[i].open) {
            connections[i].open = 1;
            connections[i].session = 0;
            connections[i].port = port;
            snprintf(connections[i].server, sizeof connections[i].server, "%s", server);
            return i + 1;
        }
    }
    return 0;
}

void DbCSDisconnect(int connection)
{
    Connection *c = connectionOf(connection);
    if (c != NULL)
        c->open = 0;
}

int DbCSLogoff(int connection)
{
    Connection *c = connectionOf(connection);
    if (c == NULL)
        return -1;
    c->session = 0;
    return 0;
}

int DbCSSIDLogon(int connection, const char *sid, int *failReason)
{
    Connection *c = connectionOf(connection);
    if (c == NULL) {
        *failReason = COMMS_ERROR;
        return 0;
    }
    if (sid == NULL || *sid == '\0') {
        *failReason = INVALID_ARGS;
        return 0;
    }
    *failReason = 0;
    c->session = nextSession++;
    return c->session;
}

int DbCSLogon(int connection, const char *user, const char *password, int *failReason)
{
    Connection *c = connectionOf(connection);
    if (c == NULL) {
        *failReason = COMMS_ERROR;
        return 0;
    }
    if (user == NULL || password == NULL || *user == '\0' || *password == '\0') {
        *failReason = INVALID_ARGS;
        return 0;
    }
    *failReason = 0;
    c->session = nextSession++;
    return c->session;
}

int DbCSGetBLOBMimeArray(int connection, char *errBuf)
{
    BlobType *types;
    int count;
    if (openTable(connection, &types, &count, errBuf) == NULL)
        return -1;
    free(mimeArray);
    mimeArray = types;
    mimeCount = count;
    return count;
}

int GetBLOBMimeArrayCount(void)
{
    return mimeCount;
}

unsigned GetBMSBLOBType(int index)
{
    return index >= 0 && index < mimeCount ? mimeArray[index].type : 0;
}

int GetBMSHidden(int index)
{
    return index >= 0 && index < mimeCount ? mimeArray[index].hidden : 0;
}

static int copyText(int index, const char *text, char *buffer)
{
    if (index < 0 || index >= mimeCount)
        return 0;
    snprintf(buffer, TEXT_SIZE, "%s", text);
    return (int)strlen(buffer);
}

int GetBMSExtension(int index, char *extension)
{
    return copyText(index, index >= 0 && index < mimeCount ? mimeArray[index].extension : "", extension);
}

int GetBMSMimeType(int index, char *mimeType)
{
    return copyText(index, index >= 0 && index < mimeCount ? mimeArray[index].mime : "", mimeType);
}

/* Adds a type numbered one above the highest: 0, else 1 with the reason. */
int DbCSAddBLOBMimeType(int connection, const char *mimeType, const char *extension, char *errBuf)
{
    BlobType *types, *grown;
    int count, i;
    unsigned highest = 0;
    Connection *c;
    if (checkValues(mimeType, extension, errBuf))
        return 1;
    c = openTable(connection, &types, &count, errBuf);
    if (c == NULL)
        return 1;
    for (i = 0; i < count; i++)
        if (types[i].type > highest)
            highest = types[i].type;
    grown = realloc(types, (count + 1) * sizeof(BlobType));
    if (grown == NULL) {
        free(types);
        snprintf(errBuf, ERR_SIZE, "Out of memory");
        return 1;
    }
    types = grown;
    types[count].type = highest + 1;
    types[count].hidden = 0;
    snprintf(types[count].extension, sizeof types[count].extension, "%s", extension);
    snprintf(types[count].mime, sizeof types[count].mime, "%s", mimeType);
    i = writeTable(c, types, count + 1, errBuf);
    free(types);
    return i == 0 ? 0 : 1;
}

/* Sets a type's MIME type and extension, or, when mimeType is NULL, its hidden flag: 0, else 1 with the reason. */
static int changeType(int connection, unsigned type, const char *mimeType, const char *extension, int hidden, char *errBuf)
{
    BlobType *types, *t;
    int count, result = 1;
    Connection *c = openTable(connection, &types, &count, errBuf);
    if (c == NULL)
        return 1;
    t = findType(types, count, type);
    if (t == NULL) {
        snprintf(errBuf, ERR_SIZE, "Unknown BLOB type %u", type);
    } else {
        if (mimeType != NULL) {
            snprintf(t->extension, sizeof t->extension, "%s", extension);
            snprintf(t->mime, sizeof t->mime, "%s", mimeType);
        } else {
            t->hidden = hidden != 0;
        }
        result = writeTable(c, types, count, errBuf) == 0 ? 0 : 1;
    }
    free(types);
    return result;
}

int DbCSUpdateBLOBMimeType(int connection, unsigned type, const char *mimeType, const char *extension, char *errBuf)
{
    return checkValues(mimeType, extension, errBuf) ? 1 : changeType(connection, type, mimeType, extension, 0, errBuf);
}

int DbCSHideBLOBMimeType(int connection, unsigned type, int hidden, char *errBuf)
{
    return changeType(connection, type, NULL, NULL, hidden, errBuf);
}
