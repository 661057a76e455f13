/* Stand-in for ConnAPI.dll, Nokia's PC connectivity library through which the Symbian part (020)
 * reaches an S60 phone, and for NDSuite, the agent that the part runs on the phone; neither can run
 * here. Built as libConnAPI.so beside SymbianDevice.dll, whose SymbianDevice.dll.config maps
 * ConnAPI.dll onto it. It holds only the functions the part calls. The phones are the S60_ and S40_
 * folders of the devices folder, the phone path \\c:\Data\X is <folder>/c/Data/X, and the agent
 * answers the Request.nd that the PC copies into \\c:\Data\NDSuite with a Response.nd read from
 * the phone's Data/ (stubs/README.md). Strings cross as UTF-16 (characters of the BMP). */
#include <dirent.h>
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

typedef uint16_t wchr;
typedef uint32_t DWORD;

#define CONA_OK 0
#define ECONA_NOT_INITIALIZED 0x80100004
#define ECONA_INVALID_PARAMETER 0x80100013
#define ECONA_INVALID_HANDLE 0x80100014
#define ECONA_DEVICE_NOT_FOUND 0x80200000
#define ECONA_FILE_ALREADY_EXIST 0x80400003
#define ECONA_FILE_NOT_FOUND 0x80400004
#define ECONA_FOLDER_ALREADY_EXIST 0x80500004
#define ECONA_FOLDER_NOT_FOUND 0x80500005
#define CONA_DIRECT_PHONE_TO_PC 0x02
#define CONA_DIRECT_PC_TO_PHONE 0x04
#define CONA_OVERWRITE 0x10
#define CONAPI_DEVICE_GENERAL_INFO 0x00010000
#define CONAPI_SERIES40_DEVICE 0x01000001
#define CONAPI_SERIES60_3ED_DEVICE 0x02000020

typedef struct { DWORD dwDeviceID, dwMedia; wchr *pstrDeviceName, *pstrAddress; DWORD dwState; } CONAPI_CONNECTION_INFO;
typedef struct { wchr *pstrSerialNumber, *pstrFriendlyName, *pstrModel, *pstrManufacturer; DWORD dwNumberOfItems; CONAPI_CONNECTION_INFO *pItems; } CONAPI_DEVICE;
typedef struct { DWORD dwSize, dwType; wchr *pstrTypeName, *pstrSWVersion, *pstrUsedLanguage; DWORD dwSyncSupport, dwFileSystemSupport; } CONAPI_DEVICE_GEN_INFO;
typedef struct { DWORD dwLowDateTime, dwHighDateTime; } FILETIME;
typedef struct { wchr *pstrName; DWORD dwAttributes; FILETIME tFileTime; DWORD dwFileSize; wchr *pstrMIMEType; } CONAPI_FILE_INFO;
typedef struct { char folder[4096]; } FS;

/* ---- strings and files ---- */

static wchr *wide(const char *s)
{
    const unsigned char *u = (const unsigned char *)s;
    wchr *w = malloc((strlen(s) + 1) * sizeof(wchr)), *p = w;
    while (*u) {
        unsigned c = *u++;
        if (c >= 0xE0 && u[0] && u[1]) { c = (c & 0x0F) << 12 | (u[0] & 0x3F) << 6 | (u[1] & 0x3F); u += 2; }
        else if (c >= 0xC0 && u[0]) { c = (c & 0x1F) << 6 | (u[0] & 0x3F); u++; }
        *p++ = (wchr)c;
    }
    *p = 0;
    return w;
}

static void narrow(const wchr *w, char *out, size_t size)
{
    size_t i = 0;
    for (; w && *w && i + 4 < size; w++) {
        unsigned c = *w;
        if (c < 0x80) out[i++] = (char)c;
        else if (c < 0x800) { out[i++] = (char)(0xC0 | c >> 6); out[i++] = (char)(0x80 | (c & 0x3F)); }
        else { out[i++] = (char)(0xE0 | c >> 12); out[i++] = (char)(0x80 | (c >> 6 & 0x3F)); out[i++] = (char)(0x80 | (c & 0x3F)); }
    }
    out[i] = 0;
}

/* The value of key in a device.ini or config file: key=value, or key="K" value="V". */
static void setting(const char *file, const char *key, char *out, size_t size)
{
    char line[4096], *s;
    size_t k = strlen(key);
    FILE *f = fopen(file, "r");
    out[0] = 0;
    while (f && fgets(line, sizeof line, f)) {
        line[strcspn(line, "\r\n")] = 0;
        if (!strncmp(line, key, k) && line[k] == '=') { snprintf(out, size, "%s", line + k + 1); break; }
        if ((s = strstr(line, key)) && s > line && s[-1] == '"' && s[k] == '"' && (s = strstr(s, "value=\""))) {
            s += 7;
            snprintf(out, size, "%.*s", (int)strcspn(s, "\""), s);
            break;
        }
    }
    if (f) fclose(f);
}

/* The devices folder: the setting DevicesFolder in the config of the program (the first .exe or
 * .dll on the command line whose .config holds it), relative to its folder; default Devices
 * beside the program. */
static const char *devices_folder(void)
{
    static char devices[4096];
    char cmd[8192], path[4096], value[4096], base[4096] = ".";
    size_t n = 0;
    FILE *f;
    if (devices[0]) return devices;
    if ((f = fopen("/proc/self/cmdline", "rb"))) { n = fread(cmd, 1, sizeof cmd - 1, f); fclose(f); }
    cmd[n] = 0;
    for (char *arg = cmd; arg < cmd + n; arg += strlen(arg) + 1) {
        size_t len = strlen(arg);
        if (len < 5 || (strcmp(arg + len - 4, ".exe") && strcmp(arg + len - 4, ".dll"))) continue;
        const char *pwd = arg[0] == '/' ? NULL : getenv("PWD");
        char *slash;
        snprintf(path, sizeof path, "%s%s%s.config", pwd ? pwd : "", pwd ? "/" : "", arg);
        setting(path, "DevicesFolder", value, sizeof value);
        if ((slash = strrchr(path, '/'))) *slash = 0; else strcpy(path, ".");
        if (!strcmp(base, ".")) snprintf(base, sizeof base, "%s", path);
        if (value[0]) {
            snprintf(devices, sizeof devices, "%s%s%s", value[0] == '/' ? "" : path, value[0] == '/' ? "" : "/", value);
            return devices;
        }
    }
    snprintf(devices, sizeof devices, "%s/Devices", base);
    return devices;
}

static int nokia_phone(const struct dirent *entry)
{
    return (!strncmp(entry->d_name, "S60_", 4) || !strncmp(entry->d_name, "S40_", 4)) && entry->d_name[4];
}

/* The folders of the Nokia phones plugged in, in name order; the count, or -1. */
static int phones(struct dirent ***list)
{
    return scandir(devices_folder(), list, nokia_phone, alphasort);
}

/* The folder of the phone with this serial: 1 for an S60 phone, 2 for an S40 one, 0 for none. */
static int phone_folder(const wchr *serial, char *out, size_t size)
{
    static const char *kinds[] = { "S60_", "S40_" };
    char sn[256];
    struct stat st;
    narrow(serial, sn, sizeof sn);
    for (int i = 0; i < 2; i++) {
        snprintf(out, size, "%s/%s%s", devices_folder(), kinds[i], sn);
        if (sn[0] && !stat(out, &st) && S_ISDIR(st.st_mode)) return i + 1;
    }
    return 0;
}

static void ini(const char *folder, const char *key, char *out, size_t size)
{
    char file[4096];
    snprintf(file, sizeof file, "%s/device.ini", folder);
    setting(file, key, out, size);
}

/* The phone path \\c:\Data\X (then /name) as <phone folder>/c/Data/X. */
static void phone_path(FS *fs, const wchr *path, const wchr *name, char *out, size_t size)
{
    char p[4096], n[1024], *s = p;
    size_t i;
    narrow(path, p, sizeof p);
    narrow(name, n, sizeof n);
    while (*s == '\\') s++;
    i = (size_t)snprintf(out, size, "%s/", fs->folder);
    for (; *s && i + 1 < size; s++) if (*s != ':') out[i++] = *s == '\\' ? '/' : *s;
    snprintf(out + i, size - i, "%s%s", name ? "/" : "", n);
}

static void pc_path(const wchr *path, const wchr *name, char *out, size_t size)
{
    char p[4096], n[1024];
    narrow(path, p, sizeof p);
    narrow(name, n, sizeof n);
    snprintf(out, size, "%s/%s", p, n);
}

static void make_dirs(char *path)
{
    for (char *s = path + 1; *s; s++) if (*s == '/') { *s = 0; mkdir(path, 0777); *s = '/'; }
    mkdir(path, 0777);
}

static DWORD copy_file(const char *from, const char *to, int overwrite)
{
    char buffer[65536];
    size_t n;
    FILE *in, *out;
    if (!overwrite && !access(to, F_OK)) return ECONA_FILE_ALREADY_EXIST;
    if (!(in = fopen(from, "rb"))) return ECONA_FILE_NOT_FOUND;
    if (!(out = fopen(to, "wb"))) { fclose(in); return ECONA_FOLDER_NOT_FOUND; }
    while ((n = fread(buffer, 1, sizeof buffer, in)) > 0) fwrite(buffer, 1, n, out);
    fclose(in);
    fclose(out);
    return CONA_OK;
}

/* ---- the phone's agent (NDSuite) ---- */

typedef struct { unsigned char *data; size_t size, capacity; } Buf;

static void put(Buf *b, const void *p, size_t n)
{
    if (b->size + n > b->capacity) b->data = realloc(b->data, b->capacity = (b->size + n) * 2);
    memcpy(b->data + b->size, p, n);
    b->size += n;
}

static void put32(Buf *b, uint32_t v) { unsigned char c[4] = { v, v >> 8, v >> 16, v >> 24 }; put(b, c, 4); }
static void put16(Buf *b, uint16_t v) { unsigned char c[2] = { v, v >> 8 }; put(b, c, 2); }
static void set32(Buf *b, size_t at, uint32_t v) { Buf t = { b->data + at, 0, 4 }; put32(&t, v); }
static uint32_t get32(const unsigned char *p) { return p[0] | p[1] << 8 | p[2] << 16 | (uint32_t)p[3] << 24; }

/* A string: its length in bytes, then UTF-16LE. */
static void put_string(Buf *b, const char *s)
{
    wchr *w = wide(s);
    size_t n = 0;
    while (w[n]) n++;
    put32(b, (uint32_t)(n * 2));
    for (size_t i = 0; i < n; i++) put16(b, w[i]);
    free(w);
}

/* Splits a line of a Data/ file at '|' into at most n fields (the last keeps the rest). */
static int split(char *line, char **fields, int n)
{
    int k = 1;
    line[strcspn(line, "\r\n")] = 0;
    fields[0] = line;
    for (char *s = line; *s && k < n; s++) if (*s == '|') { *s = 0; fields[k++] = s + 1; }
    return k;
}

static FILE *open_data(const char *data, const char *name)
{
    char path[4096];
    snprintf(path, sizeof path, "%s/%s", data, name);
    return fopen(path, "r");
}

/* RGetCallLog: the calls of CallHistory.dat (time|number|out/failed/in/missed|seconds) of the
 * CALLLOGTYPE asked (0 for all): count, then id, time, number, type, seconds. */
static int call_log(const char *data, uint32_t want, Buf *out)
{
    static const char *types[] = { "", "out", "failed", "in", "missed" };
    char line[4096], *v[4];
    uint32_t count = 0, id = 0, type;
    FILE *f = open_data(data, "CallHistory.dat");
    put32(out, 0);
    while (f && fgets(line, sizeof line, f)) {
        id++;
        if (split(line, v, 4) < 4) continue;
        for (type = 4; type > 0 && strcmp(v[2], types[type]); type--);
        if (!type || (want && want != type)) continue;
        put32(out, id);
        put_string(out, v[0]);
        put_string(out, v[1]);
        put32(out, type);
        put32(out, (uint32_t)atoi(v[3]));
        count++;
    }
    if (f) fclose(f);
    set32(out, 0, count);
    return 0;
}

/* The phone keeps received messages in its Inbox and sent ones in Sent: SMS.dat is
 * time|number|in/out|text. */
static const struct { const char *name, *direction; uint32_t type; } sms_folders[] = { { "Inbox", "in", 3 }, { "Sent", "out", 4 } };

/* The messages of one folder (out NULL: only counts them): id bytes, time, number, text. */
static uint32_t sms(const char *data, int folder, Buf *out)
{
    char line[4096], *v[4];
    uint32_t count = 0, id = 0;
    FILE *f = open_data(data, "SMS.dat");
    while (f && fgets(line, sizeof line, f)) {
        id++;
        if (split(line, v, 4) < 4 || strcmp(v[2], sms_folders[folder].direction)) continue;
        count++;
        if (!out) continue;
        put32(out, 4);
        put32(out, id);
        put_string(out, v[0]);
        put_string(out, v[1]);
        put_string(out, v[3]);
    }
    if (f) fclose(f);
    return count;
}

/* RGetAllSMSFolder: count, then id, name, SMSDefaultFolderType, number of messages. */
static int sms_folder_list(const char *data, Buf *out)
{
    put32(out, 2);
    for (int i = 0; i < 2; i++) {
        put32(out, (uint32_t)i + 1);
        put_string(out, sms_folders[i].name);
        put32(out, sms_folders[i].type);
        put32(out, sms(data, i, NULL));
    }
    return 0;
}

/* RGetAllSMSByFolder (folder id): count, then the messages. */
static int sms_by_folder(const char *data, uint32_t folder, Buf *out)
{
    if (folder < 1 || folder > 2) return 1;
    put32(out, 0);
    set32(out, 0, sms(data, (int)folder - 1, out));
    return 0;
}

static int vcard_file(const struct dirent *entry)
{
    size_t n = strlen(entry->d_name);
    return n > 4 && !strcmp(entry->d_name + n - 4, ".vcf");
}

/* The vCard properties the agent knows, as ESymbianContactField codes (N gives 1 and 2). */
static const struct { const char *property, *type; uint32_t field; } vcard[] = {
    { "TEL", "CELL", 6 }, { "TEL", "HOME", 4 }, { "TEL", "WORK", 5 }, { "TEL", "FAX", 7 }, { "TEL", "PAGER", 8 },
    { "TEL", "", 3 }, { "EMAIL", "", 9 }, { "URL", "", 11 }, { "TITLE", "", 12 }, { "ORG", "", 13 }, { "NOTE", "", 17 } };

static void put_field(Buf *out, uint32_t *fields, uint32_t field, const char *value)
{
    if (!value || !value[0]) return;
    put32(out, field);
    put_string(out, value);
    (*fields)++;
}

/* RGetAllContactDetail: the vCards of Contact/ in name order: count, then for each its id, the
 * number of fields and each field's code and value. */
static int contacts(const char *data, Buf *out)
{
    char dir[4096], path[4096], line[4096];
    struct dirent **list;
    int n;
    snprintf(dir, sizeof dir, "%s/Contact", data);
    n = scandir(dir, &list, vcard_file, alphasort);
    put32(out, n < 0 ? 0 : (uint32_t)n);
    for (int i = 0; i < n; i++) {
        size_t at = out->size + 4;
        uint32_t fields = 0;
        FILE *f;
        snprintf(path, sizeof path, "%s/%s", dir, list[i]->d_name);
        free(list[i]);
        put32(out, (uint32_t)i + 1);
        put32(out, 0);
        f = fopen(path, "r");
        while (f && fgets(line, sizeof line, f)) {
            char *value = strchr(line, ':'), *params, *first;
            line[strcspn(line, "\r\n")] = 0;
            if (!value) continue;
            *value++ = 0;
            params = strchr(line, ';');
            if (params) *params++ = 0; else params = "";
            if (!strcmp(line, "N")) {
                if ((first = strchr(value, ';'))) { *first++ = 0; first[strcspn(first, ";")] = 0; }
                put_field(out, &fields, 1, value);
                put_field(out, &fields, 2, first);
            }
            for (size_t r = 0; r < sizeof vcard / sizeof vcard[0]; r++) {
                if (!strcmp(line, vcard[r].property) && strstr(params, vcard[r].type)) { put_field(out, &fields, vcard[r].field, value); break; }
            }
        }
        if (f) fclose(f);
        set32(out, at, fields);
    }
    if (n >= 0) free(list);
    return 0;
}

/* RGetAllCalendar: the entries of Calendar.dat (start|subject): count, then for each its id, the
 * number of fields and each field's EWMCalendarField code (CalendarStart 3, CalendarSubject 2) and value. */
static int calendar(const char *data, Buf *out)
{
    char line[4096], *v[2];
    uint32_t count = 0, id = 0;
    FILE *f = open_data(data, "Calendar.dat");
    put32(out, 0);
    while (f && fgets(line, sizeof line, f)) {
        id++;
        if (split(line, v, 2) < 2) continue;
        put32(out, id);
        put32(out, 2);
        put32(out, 3);
        put_string(out, v[0]);
        put32(out, 2);
        put_string(out, v[1]);
        count++;
    }
    if (f) fclose(f);
    set32(out, 0, count);
    return 0;
}

/* ---- what the PC sends to the phone: the add commands ---- */

/* The request's parameters, read in order; a read past their end gives 0 or "" and marks it bad. */
typedef struct { const unsigned char *p; size_t left; int bad; } In;

static uint32_t take32(In *in)
{
    if (in->left < 4) { in->bad = 1; in->left = 0; return 0; }
    in->p += 4;
    in->left -= 4;
    return get32(in->p - 4);
}

/* A string (length in bytes, then UTF-16LE) as UTF-8 into out. */
static void take_string(In *in, char *out, size_t size)
{
    uint32_t n = take32(in);
    wchr *w;
    if (n > in->left) { in->bad = 1; n = 0; }
    w = calloc(n / 2 + 1, sizeof(wchr));
    for (uint32_t i = 0; i < n / 2; i++) w[i] = (wchr)(in->p[2 * i] | in->p[2 * i + 1] << 8);
    narrow(w, out, size);
    free(w);
    in->p += n;
    in->left -= n;
}

/* Appends a line to a file of Data/ (made if missing); the number of lines it holds now. */
static uint32_t append_line(const char *data, const char *name, const char *line)
{
    char path[4096];
    int c, last = '\n';
    uint32_t lines = 0;
    FILE *f;
    mkdir(data, 0777);
    snprintf(path, sizeof path, "%s/%s", data, name);
    if (!(f = fopen(path, "a+"))) return 0;
    fseek(f, 0, SEEK_SET);
    while ((c = fgetc(f)) != EOF) { if (c == '\n') lines++; last = c; }
    fprintf(f, "%s%s\n", last == '\n' ? "" : "\n", line);
    fclose(f);
    return lines + (last == '\n' ? 1 : 2);
}

/* RAddCallLog (time, number, CALLLOGTYPE, seconds): a line of CallHistory.dat; result the new id. */
static int add_call(const char *data, In *in, Buf *out)
{
    static const char *types[] = { "", "out", "failed", "in", "missed" };
    char time[256], number[256], line[1024];
    uint32_t type;
    take_string(in, time, sizeof time);
    take_string(in, number, sizeof number);
    type = take32(in);
    snprintf(line, sizeof line, "%s|%s|%s|%u", time, number, type < 5 ? types[type] : "", take32(in));
    if (in->bad || type < 1 || type > 4) return 1;
    put32(out, append_line(data, "CallHistory.dat", line));
    return 0;
}

/* RCreateMessageInFolder (folder id, time, number, text): a line of SMS.dat, in for the Inbox, out
 * for Sent; result the new id. */
static int add_sms(const char *data, In *in, Buf *out)
{
    char time[256], number[256], text[4096], line[8192];
    uint32_t folder = take32(in);
    take_string(in, time, sizeof time);
    take_string(in, number, sizeof number);
    take_string(in, text, sizeof text);
    if (in->bad || folder < 1 || folder > 2) return 1;
    snprintf(line, sizeof line, "%s|%s|%s|%s", time, number, sms_folders[folder - 1].direction, text);
    put32(out, append_line(data, "SMS.dat", line));
    return 0;
}

/* RAddCalendar (number of fields, then EWMCalendarField codes and values): a line of Calendar.dat;
 * result the new id. */
static int add_calendar(const char *data, In *in, Buf *out)
{
    char start[256] = "", subject[4096] = "", value[4096], line[8192];
    for (uint32_t n = take32(in); n > 0 && !in->bad; n--) {
        uint32_t field = take32(in);
        take_string(in, value, sizeof value);
        if (field == 3) snprintf(start, sizeof start, "%s", value);
        else if (field == 2) snprintf(subject, sizeof subject, "%s", value);
    }
    if (in->bad || !start[0]) return 1;
    snprintf(line, sizeof line, "%s|%s", start, subject);
    put32(out, append_line(data, "Calendar.dat", line));
    return 0;
}

/* RAddContact (number of fields, then ESymbianContactField codes and values): a vCard Contact/<id>.vcf
 * with the first free id, written as the export writes one; result the id. */
static int add_contact(const char *data, In *in, Buf *out)
{
    char values[18][1024] = { { 0 } }, value[1024], path[4096];
    uint32_t id = 1;
    FILE *f;
    for (uint32_t n = take32(in); n > 0 && !in->bad; n--) {
        uint32_t field = take32(in);
        take_string(in, value, sizeof value);
        if (field < 18) snprintf(values[field], sizeof values[field], "%s", value);
    }
    if (in->bad) return 1;
    snprintf(path, sizeof path, "%s/Contact", data);
    make_dirs(path);
    do snprintf(path, sizeof path, "%s/Contact/%u.vcf", data, id++); while (!access(path, F_OK));
    if (!(f = fopen(path, "w"))) return 1;
    fprintf(f, "BEGIN:VCARD\nVERSION:2.1\nN:%s;%s\n", values[1], values[2]);
    for (size_t r = 0; r < sizeof vcard / sizeof vcard[0]; r++) {
        if (values[vcard[r].field][0]) fprintf(f, "%s%s%s:%s\n", vcard[r].property, vcard[r].type[0] ? ";" : "", vcard[r].type, values[vcard[r].field]);
    }
    fprintf(f, "END:VCARD\n");
    fclose(f);
    put32(out, id - 1);
    return 0;
}

/* Whether the agent answers this command: all it knows, unless device.ini's AgentCommands lists
 * fewer (an older agent). */
static int answers(const char *phone, uint32_t command)
{
    char list[1024], *s = list, *end;
    ini(phone, "AgentCommands", list, sizeof list);
    if (!list[0]) return 1;
    while (*s) {
        unsigned long v = strtoul(s, &end, 10);
        if (end != s && v == command) return 1;
        s = *end ? end + 1 : end;
    }
    return 0;
}

/* Reads the request (type Command, command, session id, parameter) and writes Response.nd beside
 * it (type Response, command or RUnKnown, session id, response 0 when done, result). */
static void agent(const char *phone, const char *request)
{
    char data[4096], response[4096];
    unsigned char *in = NULL;
    Buf result = { 0 }, out = { 0 };
    uint32_t command, length;
    int code = -1;
    size_t n = 0;
    struct stat st;
    In parameters;
    FILE *f = fopen(request, "rb");
    if (f && !fstat(fileno(f), &st) && (in = malloc((size_t)st.st_size + 1))) n = fread(in, 1, (size_t)st.st_size, f);
    if (f) fclose(f);
    if (n < 14 || get32(in) != 0) { free(in); return; }
    command = get32(in + 4);
    length = get32(in + 10);
    parameters.p = in + 14;
    parameters.left = length < n - 14 ? length : n - 14;
    parameters.bad = 0;
    snprintf(data, sizeof data, "%s/Data", phone);
    if (answers(phone, command)) {
        switch (command) {
        case 1: code = call_log(data, length >= 4 && n >= 18 ? get32(in + 14) : 0, &result); break;
        case 4: code = sms_folder_list(data, &result); break;
        case 5: code = length >= 4 && n >= 18 ? sms_by_folder(data, get32(in + 14), &result) : 1; break;
        case 16: code = contacts(data, &result); break;
        case 40: code = calendar(data, &result); break;
        case 3: code = add_call(data, &parameters, &result); break;
        case 15: code = add_contact(data, &parameters, &result); break;
        case 42: code = add_calendar(data, &parameters, &result); break;
        case 151: code = add_sms(data, &parameters, &result); break;
        }
    }
    put32(&out, 3);
    put32(&out, code < 0 ? 10009 : command);
    put(&out, in + 8, 2);
    put32(&out, code < 0 ? 1 : (uint32_t)code);
    put32(&out, (uint32_t)result.size);
    if (result.size) put(&out, result.data, result.size);
    snprintf(response, sizeof response, "%.*s/Response.nd", (int)(strrchr(request, '/') - request), request);
    if ((f = fopen(response, "wb"))) { fwrite(out.data, 1, out.size, f); fclose(f); }
    free(result.data);
    free(out.data);
    free(in);
}

/* ---- device management ---- */

static int dm_handle;
static DWORD dm_version, fs_version;

DWORD DMAPI_Initialize(DWORD version, DWORD *param) { dm_version = version; return CONA_OK; }
DWORD FSAPI_Initialize(DWORD version, DWORD *param) { fs_version = version; return CONA_OK; }

DWORD CONAOpenDM(void **handle)
{
    if (!dm_version) return ECONA_NOT_INITIALIZED;
    *handle = &dm_handle;
    return CONA_OK;
}

/* IDMAPIDeviceNotify: what the device manager calls when the phones change. */
typedef struct {
    void (*list_updated)(void);
    void (*added)(const wchr *serial, DWORD status);
    void (*removed)(const wchr *serial, DWORD status);
    void (*updated)(const wchr *serial, DWORD status);
} DeviceNotify;

static DeviceNotify notify;

/* The names of the phone folders, NULL-terminated. */
static char **phone_names(void)
{
    struct dirent **list;
    int n = phones(&list);
    char **names = calloc((size_t)(n < 0 ? 0 : n) + 1, sizeof *names);
    for (int i = 0; i < n; i++) { names[i] = strdup(list[i]->d_name); free(list[i]); }
    if (n >= 0) free(list);
    return names;
}

static int listed(char **names, const char *name)
{
    for (; *names; names++) if (!strcmp(*names, name)) return 1;
    return 0;
}

static void free_names(char **names)
{
    for (char **s = names; *s; s++) free(*s);
    free(names);
}

/* Whether one list holds a phone folder that the other lacks. */
static int differ(char **from, char **to)
{
    for (; *from; from++) if (!listed(to, *from)) return 1;
    return 0;
}

/* Calls back for each phone folder of one list that the other lacks. */
static void notify_changes(char **from, char **to, void (*call)(const wchr *, DWORD))
{
    for (; *from; from++) {
        if (listed(to, *from)) continue;
        wchr *serial = wide(*from + 4);
        call(serial, 0x2 | 0x4);
        free(serial);
    }
}

/* Tells of the phones of one list that are not in the other, the list before and the one now. */
static void *notify_lists(void *lists)
{
    char ***list = lists;
    notify_changes(list[0], list[1], notify.removed);
    notify_changes(list[1], list[0], notify.added);
    notify.list_updated();
    return NULL;
}

/* Looks at the devices folder four times a second and tells of the phones plugged in or out, each
 * time on a thread of its own that then ends (the runtime that takes the calls lets it go then). */
static void *watch_devices(void *unused)
{
    char **lists[2] = { phone_names(), NULL };
    pthread_t thread;
    for (;;) {
        usleep(250000);
        lists[1] = phone_names();
        if ((differ(lists[0], lists[1]) || differ(lists[1], lists[0])) && !pthread_create(&thread, NULL, notify_lists, lists)) pthread_join(thread, NULL);
        free_names(lists[0]);
        lists[0] = lists[1];
    }
    return unused;
}

/* Registers the notifications (API_REGISTER 0x10), once; the phones come and go by their folders. */
DWORD CONARegisterDMNotifyIF(void *handle, DWORD state, DeviceNotify *callbacks)
{
    pthread_t thread;
    if (handle != &dm_handle) return ECONA_INVALID_HANDLE;
    if (state != 0x10 || !callbacks) return ECONA_INVALID_PARAMETER;
    if (notify.added) return CONA_OK;
    notify = *callbacks;
    devices_folder();
    pthread_create(&thread, NULL, watch_devices, NULL);
    pthread_detach(thread);
    return CONA_OK;
}

DWORD CONAGetDeviceCount(void *handle, DWORD *count)
{
    struct dirent **list;
    int n = phones(&list);
    if (handle != &dm_handle) return ECONA_INVALID_HANDLE;
    *count = n < 0 ? 0 : (DWORD)n;
    for (int i = 0; i < n; i++) free(list[i]);
    if (n >= 0) free(list);
    return CONA_OK;
}

/* Fills at most *count devices (the caller's array) and sets *count to how many. */
DWORD CONAGetDevices(void *handle, DWORD *count, CONAPI_DEVICE *devices)
{
    struct dirent **list;
    char folder[4096], name[256];
    DWORD filled = 0;
    int n = phones(&list);
    if (handle != &dm_handle) return ECONA_INVALID_HANDLE;
    for (int i = 0; i < n; i++) {
        if (filled < *count) {
            CONAPI_DEVICE *d = &devices[filled++];
            snprintf(folder, sizeof folder, "%s/%s", devices_folder(), list[i]->d_name);
            ini(folder, "Name", name, sizeof name);
            d->pstrSerialNumber = wide(list[i]->d_name + 4);
            d->pstrFriendlyName = wide(name[0] ? name : list[i]->d_name);
            d->pItems = calloc(1, sizeof *d->pItems);
            d->pItems->pstrDeviceName = wide(name[0] ? name : list[i]->d_name);
            d->pItems->pstrAddress = wide(list[i]->d_name + 4);
            d->pItems->dwDeviceID = filled;
            d->pItems->dwState = 0x2 | 0x4; /* paired, PC Suite trusted */
            d->dwNumberOfItems = 1;
            ini(folder, "Model", name, sizeof name);
            d->pstrModel = wide(name);
            d->pstrManufacturer = wide("Nokia");
        }
        free(list[i]);
    }
    if (n >= 0) free(list);
    *count = filled;
    return CONA_OK;
}

DWORD CONAFreeDeviceStructure(DWORD count, CONAPI_DEVICE *devices)
{
    for (DWORD i = 0; i < count; i++) {
        CONAPI_DEVICE *d = &devices[i];
        for (DWORD k = 0; k < d->dwNumberOfItems; k++) { free(d->pItems[k].pstrDeviceName); free(d->pItems[k].pstrAddress); }
        free(d->pItems);
        free(d->pstrSerialNumber);
        free(d->pstrFriendlyName);
        free(d->pstrModel);
        free(d->pstrManufacturer);
    }
    return CONA_OK;
}

/* The general info of a phone: an S60_ phone is a Series 60 3rd edition phone, an S40_ one a
 * Series 40 phone; the SW version is device.ini's Version. */
DWORD CONAGetDeviceInfo(void *handle, const wchr *serial, DWORD level, CONAPI_DEVICE_GEN_INFO **info)
{
    char folder[4096], version[256];
    CONAPI_DEVICE_GEN_INFO *g;
    int kind = phone_folder(serial, folder, sizeof folder);
    if (handle != &dm_handle) return ECONA_INVALID_HANDLE;
    if (level != CONAPI_DEVICE_GENERAL_INFO) return ECONA_INVALID_PARAMETER;
    if (!kind) return ECONA_DEVICE_NOT_FOUND;
    ini(folder, "Version", version, sizeof version);
    g = calloc(1, sizeof *g);
    g->dwSize = sizeof *g;
    g->dwType = kind == 1 ? CONAPI_SERIES60_3ED_DEVICE : CONAPI_SERIES40_DEVICE;
    g->pstrTypeName = wide(kind == 1 ? "Series 60 3rd Edition" : "Series 40");
    g->pstrSWVersion = wide(version);
    g->pstrUsedLanguage = wide("");
    g->dwFileSystemSupport = kind == 1 ? 0x1 | 0x20 : 0x1; /* supported, SIS install */
    *info = g;
    return CONA_OK;
}

DWORD CONAFreeDeviceInfoStructure(DWORD level, CONAPI_DEVICE_GEN_INFO *info)
{
    free(info->pstrTypeName);
    free(info->pstrSWVersion);
    free(info->pstrUsedLanguage);
    free(info);
    return CONA_OK;
}

/* ---- file system ---- */

DWORD CONAOpenFS(const wchr *serial, DWORD *media, void **handle, DWORD *deviceId)
{
    FS *fs;
    if (!fs_version) return ECONA_NOT_INITIALIZED;
    fs = malloc(sizeof *fs);
    if (!phone_folder(serial, fs->folder, sizeof fs->folder)) { free(fs); return ECONA_DEVICE_NOT_FOUND; }
    *handle = fs;
    return CONA_OK;
}

DWORD CONACloseFS(void *handle)
{
    free(handle);
    return CONA_OK;
}

/* The phone's own folders (c:\Data and the like) are there; the new folder is made in them. */
DWORD CONACreateFolder(FS *fs, const wchr *name, const wchr *target)
{
    char path[4096];
    phone_path(fs, target, name, path, sizeof path);
    if (!access(path, F_OK)) return ECONA_FOLDER_ALREADY_EXIST;
    make_dirs(path);
    return CONA_OK;
}

/* Copies one file between the PC and the phone; Request.nd copied into the agent's folder
 * \\c:\Data\NDSuite is answered at once. */
DWORD CONACopyFile(FS *fs, DWORD options, const wchr *name, const wchr *source, const wchr *target)
{
    char from[4096], to[4096];
    const char *agent_request = "/c/Data/NDSuite/Request.nd";
    DWORD result;
    size_t n;
    if (options & CONA_DIRECT_PC_TO_PHONE) { pc_path(source, name, from, sizeof from); phone_path(fs, target, name, to, sizeof to); }
    else if (options & CONA_DIRECT_PHONE_TO_PC) { phone_path(fs, source, name, from, sizeof from); pc_path(target, name, to, sizeof to); }
    else return ECONA_INVALID_PARAMETER;
    result = copy_file(from, to, options & CONA_OVERWRITE);
    n = strlen(to);
    if (result == CONA_OK && (options & CONA_DIRECT_PC_TO_PHONE) && n > strlen(agent_request) && !strcmp(to + n - strlen(agent_request), agent_request))
        agent(fs->folder, to);
    return result;
}

DWORD CONAGetFileInfo(FS *fs, const wchr *name, CONAPI_FILE_INFO *info, const wchr *target)
{
    char path[4096];
    struct stat st;
    uint64_t time;
    phone_path(fs, target, name, path, sizeof path);
    if (stat(path, &st) || !S_ISREG(st.st_mode)) return ECONA_FILE_NOT_FOUND;
    time = ((uint64_t)st.st_mtime + 11644473600ULL) * 10000000ULL;
    info->pstrName = wide(strrchr(path, '/') + 1);
    info->dwAttributes = 0x100 | 0x200 | 0x400; /* read, write, delete */
    info->tFileTime.dwLowDateTime = (DWORD)time;
    info->tFileTime.dwHighDateTime = (DWORD)(time >> 32);
    info->dwFileSize = (DWORD)st.st_size;
    info->pstrMIMEType = wide("");
    return CONA_OK;
}

DWORD CONAFreeFileInfoStructure(CONAPI_FILE_INFO *info)
{
    free(info->pstrName);
    free(info->pstrMIMEType);
    return CONA_OK;
}

DWORD CONADeleteFile(FS *fs, const wchr *name, const wchr *target)
{
    char path[4096];
    phone_path(fs, target, name, path, sizeof path);
    return unlink(path) ? ECONA_FILE_NOT_FOUND : CONA_OK;
}
