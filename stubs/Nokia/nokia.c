/* Stand-in for nokia.dll, the Nokia PC connectivity library through which the S40 export wizard
 * (013) reaches a Series 40 phone; it can't run here. Built as libnokia.so beside the wizard. It is
 * the library and the phone together: the phone is an S40_<Serial> folder of the devices folder,
 * its data the files in its Data/ folder (stubs/README.md). */
#include <dirent.h>
#include <pthread.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>

typedef void (*progress_fn)(int nNode, int nPercent);
typedef void (*end_fn)(int nNode, int bSuccess);

static char app_name[4096];
static char phone[4096];

/* The folder the export writes into; the wizard hands a Windows path, ending in a backslash. */
int SetAppName(const char *appname)
{
    if (appname == NULL || strlen(appname) >= sizeof(app_name))
        return 0;
    strcpy(app_name, appname);
    for (char *c = app_name; *c; c++)
        if (*c == '\\')
            *c = '/';
    return 1;
}

static int is_dir(const char *path)
{
    struct stat st;
    return stat(path, &st) == 0 && S_ISDIR(st.st_mode);
}

/* Chooses the phone by its driver's values: its kind (S40), its serial and the devices folder it
 * is attached to. */
int UsePhone(const char *DeviceType, const char *HardwareId, const char *AttachedTo)
{
    phone[0] = '\0';
    if (DeviceType == NULL || HardwareId == NULL || AttachedTo == NULL || strcmp(DeviceType, "S40") != 0)
        return 0;
    if (snprintf(phone, sizeof(phone), "%s/%s_%s", AttachedTo, DeviceType, HardwareId) >= (int)sizeof(phone) || !is_dir(phone))
    {
        phone[0] = '\0';
        return 0;
    }
    return 1;
}

static int copy_file(const char *from, const char *to)
{
    char buffer[8192];
    size_t n;
    int ok = 1;
    FILE *in = fopen(from, "rb");
    if (in == NULL)
        return 0;
    FILE *out = fopen(to, "wb");
    if (out == NULL)
    {
        fclose(in);
        return 0;
    }
    while ((n = fread(buffer, 1, sizeof(buffer), in)) > 0)
        if (fwrite(buffer, 1, n, out) != n)
            ok = 0;
    ok = ok && !ferror(in);
    fclose(in);
    ok = fclose(out) == 0 && ok;
    if (!ok)
        remove(to);
    return ok;
}

/* Node 1 (contacts) is the folder Contact with one vCard a contact, node 2 (messages) SMS.dat,
 * node 4 (call log) CallHistory.dat. */
static const char *node_item(int nNode)
{
    switch (nNode)
    {
    case 1: return "Contact";
    case 2: return "SMS.dat";
    case 4: return "CallHistory.dat";
    default: return NULL;
    }
}

/* Copies the node's item as the phone holds it, the contacts one by one; an item the phone lacks
 * is copied as nothing. */
static int export_node(progress_fn pro, int nNode)
{
    char from[4200], to[4200], file_from[8500], file_to[8500];
    const char *item = node_item(nNode);
    struct dirent *entry;
    int count = 0, done = 0, ok = 1;
    if (item == NULL || phone[0] == '\0' || !is_dir(phone))
        return 0;
    snprintf(from, sizeof(from), "%s/Data/%s", phone, item);
    snprintf(to, sizeof(to), "%s%s", app_name, item);
    if (nNode != 1)
    {
        struct stat st;
        ok = stat(from, &st) != 0 || copy_file(from, to);
        pro(nNode, 100);
        return ok;
    }
    DIR *dir = opendir(from);
    if (dir == NULL)
        return 1;
    mkdir(to, 0777);
    while ((entry = readdir(dir)) != NULL)
        count += entry->d_name[0] != '.';
    rewinddir(dir);
    while ((entry = readdir(dir)) != NULL)
    {
        if (entry->d_name[0] == '.')
            continue;
        snprintf(file_from, sizeof(file_from), "%s/%s", from, entry->d_name);
        snprintf(file_to, sizeof(file_to), "%s/%s", to, entry->d_name);
        ok = copy_file(file_from, file_to) && ok;
        pro(nNode, ++done * 100 / count);
    }
    closedir(dir);
    return ok;
}

struct job
{
    progress_fn pro;
    end_fn end;
    int nNode;
};

static void *run(void *arg)
{
    struct job job = *(struct job *)arg;
    free(arg);
    job.end(job.nNode, export_node(job.pro, job.nNode));
    return NULL;
}

/* Starts exporting node nNode into the folder SetAppName gave, from the phone UsePhone chose, and
 * returns at once; pro reports the percent done and end the result, from the library's own thread.
 * No phone or an unknown node ends with end(nNode, false). */
int Export(progress_fn pro, end_fn end, int nNode)
{
    pthread_t thread;
    struct job *job = malloc(sizeof(struct job));
    if (pro == NULL || end == NULL || job == NULL)
    {
        free(job);
        return 0;
    }
    job->pro = pro;
    job->end = end;
    job->nNode = nNode;
    if (pthread_create(&thread, NULL, run, job) != 0)
    {
        free(job);
        return 0;
    }
    pthread_detach(thread);
    return 1;
}
