/*
 * Stand-in for the FL database engine (fldb900.dll / FLDBBase.dll), which is the maker's native
 * code and not here. It keeps the keyed records that the suite's Reader, PositionReader and FLDB
 * classes write and read: each record is addressed by (key1, key2, number) and holds the bytes the
 * caller passed. A file is this stand-in's own format (magic "FLDBSTUB", then per record key1, key2,
 * number, size as 16-bit values and the bytes); files of the real engine cannot be read.
 *   read with number -1 (and K_WILD = 32762 as a key) walks the matching records: the return is the
 *   record's size (> 0) while records remain, 0 at the end; ReadNext goes on with the same pattern;
 *   GetKeys gives the keys of the last record read; Write/WriteNext/WriteAdd store (0 = ok,
 *   WriteAdd returns the new number); Del/DelNext remove.
 * Changes of position records are announced to the programs that registered a window (see the
 * change notifications below).
 * Built by 007_Zennelia/src/Zennelia.csproj into bin/ as libfldb900.so and libFLDBBase.so.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <stdint.h>
#include <dlfcn.h>
#include <unistd.h>
#include <signal.h>

#define K_WILD 32762
#define MAX_DB 64
static const char MAGIC[8] = {'F','L','D','B','S','T','U','B'};

typedef struct { int16_t key1, key2, num, size; unsigned char *data; } record_t;
typedef struct {
    int used, readOnly;
    char *path;
    record_t *rec; int count, cap;
    int16_t walk1, walk2; int walkAt, current;   /* pattern of the walk, where it goes on (-1: none), last record read */
} db_t;

static db_t dbs[MAX_DB];
static int16_t lastKey1 = -1, lastKey2 = -1;

static db_t *db(int16_t h) { return (h >= 0 && h < MAX_DB && dbs[h].used) ? &dbs[h] : NULL; }

static int save(db_t *d)
{
    if (d->readOnly) return -1;
    FILE *f = fopen(d->path, "wb");
    if (!f) return -1;
    fwrite(MAGIC, 1, 8, f);
    for (int i = 0; i < d->count; i++) {
        record_t *r = &d->rec[i];
        int16_t head[4] = { r->key1, r->key2, r->num, r->size };
        fwrite(head, sizeof head, 1, f);
        fwrite(r->data, 1, r->size, f);
    }
    return fclose(f) == 0 ? 0 : -1;
}

static record_t *add(db_t *d, int16_t k1, int16_t k2, int16_t num, int16_t size, const void *data)
{
    if (d->count == d->cap) {
        d->cap = d->cap ? d->cap * 2 : 16;
        d->rec = realloc(d->rec, d->cap * sizeof(record_t));
    }
    record_t *r = &d->rec[d->count++];
    r->key1 = k1; r->key2 = k2; r->num = num; r->size = size;
    r->data = malloc(size > 0 ? size : 1);
    memcpy(r->data, data, size);
    return r;
}

static int16_t open_db(const char *path, int readOnly)
{
    int h;
    for (h = 0; h < MAX_DB && dbs[h].used; h++) ;
    if (h == MAX_DB) return -1;
    db_t *d = &dbs[h];
    memset(d, 0, sizeof *d);
    FILE *f = fopen(path, "rb");
    if (f) {
        char magic[8];
        size_t n = fread(magic, 1, 8, f);
        if (n > 0 && (n < 8 || memcmp(magic, MAGIC, 8) != 0)) { fclose(f); return -1; }
        int16_t head[4];
        while (fread(head, sizeof head, 1, f) == 1 && head[3] >= 0) {
            unsigned char *buf = malloc(head[3] > 0 ? head[3] : 1);
            if (fread(buf, 1, head[3], f) != (size_t)head[3]) { free(buf); break; }
            add(d, head[0], head[1], head[2], head[3], buf);
            free(buf);
        }
        fclose(f);
    } else if (readOnly) {
        return -1;
    }
    d->used = 1; d->readOnly = readOnly; d->path = strdup(path); d->current = d->walkAt = -1;
    if (!f && save(d) != 0) { free(d->path); d->used = 0; return -1; }
    return (int16_t)h;
}

static int matches(record_t *r, int16_t k1, int16_t k2, int16_t num)
{
    return (k1 == K_WILD || r->key1 == k1) && (k2 == K_WILD || r->key2 == k2) && (num < 0 || r->num == num);
}

static int find(db_t *d, int from, int16_t k1, int16_t k2, int16_t num)
{
    for (int i = from; i < d->count; i++)
        if (matches(&d->rec[i], k1, k2, num)) return i;
    return -1;
}

static int16_t deliver(db_t *d, int i, int16_t size, void *data)
{
    if (i < 0) { d->current = -1; d->walkAt = d->count; return 0; }
    record_t *r = &d->rec[i];
    memcpy(data, r->data, r->size < size ? r->size : size);
    d->current = i; d->walkAt = i + 1;
    lastKey1 = r->key1; lastKey2 = r->key2;
    return r->size > 0 ? r->size : 1;
}

static void remove_at(db_t *d, int i)
{
    free(d->rec[i].data);
    memmove(&d->rec[i], &d->rec[i + 1], (d->count - i - 1) * sizeof(record_t));
    d->count--;
}

static int16_t next_num(db_t *d, int16_t k1, int16_t k2)
{
    int16_t num = 0;
    for (int i = 0; i < d->count; i++)
        if (d->rec[i].key1 == k1 && d->rec[i].key2 == k2 && d->rec[i].num >= num) num = d->rec[i].num + 1;
    return num;
}

/* The engine's change notifications between programs. A process registers its window with
 * FL_RegisterEvent_NET; each change of a position record (key K_POSINFO) that any process makes
 * through the engine is appended to a shared log and posted to every registered window as the
 * window message that FL_RegisterEvent_NET handed out; the receiver gets the details with
 * FL_DBMessageInfo_NET. Windows are X11 windows of Mono's Windows Forms: the message is posted as
 * the client message through which Mono delivers posted window messages (atom _SWF_PostMessageAtom,
 * data: window, message, wParam, lParam). Log and window list lie in $TMPDIR (else /tmp). */

#define EVENT_MESSAGE 0xC0F1
#define K_POSINFO 30002
#define K_PROINFO 30003
#define PROINFO_IDENT 46            /* offset of Ident in the project header PROINFO (pack 2) */
#define POSITION_SAVE 26
#define POSITION_DELETE 22
#define POSITION_WRITEXML 40

#pragma pack(push, 2)
typedef struct {
    uint32_t ctrl; char network[32]; uint32_t handle, action, programKey;
    uint32_t posIdFrom, prjIdFrom, posIdTo, prjIdTo, buffer;
} dbmessage_t;
#pragma pack(pop)

typedef struct { int type; unsigned long serial; int send_event; void *display; unsigned long window;
    unsigned long message_type; int format; long l[5]; } xclient_t;
typedef union { xclient_t xclient; long pad[24]; } xevent_t;

static long readAt = -1;   /* where this process reads the log next */

static void event_file(char *path, size_t size, const char *name)
{
    const char *tmp = getenv("TMPDIR");
    snprintf(path, size, "%s/fldb900.%s", tmp && *tmp ? tmp : "/tmp", name);
}

/* A window that is gone (its program closed it, or its display now belongs to another server)
 * makes the X server answer BadWindow; Xlib's default handler would end this process for it. */
static int ignore_x_error(void *display, void *error) { return 0; }

static void post(const char *display, unsigned long window, unsigned long wparam)
{
    static void *x11;
    if (!x11 && !(x11 = dlopen("libX11.so.6", RTLD_LAZY))) return;
    void *(*openDisplay)(const char *) = dlsym(x11, "XOpenDisplay");
    unsigned long (*internAtom)(void *, const char *, int) = dlsym(x11, "XInternAtom");
    int (*sendEvent)(void *, unsigned long, int, long, xevent_t *) = dlsym(x11, "XSendEvent");
    int (*closeDisplay)(void *) = dlsym(x11, "XCloseDisplay");
    int (*sync)(void *, int) = dlsym(x11, "XSync");
    void *(*setErrorHandler)(void *) = dlsym(x11, "XSetErrorHandler");
    void *dpy = openDisplay ? openDisplay(display) : NULL;
    if (!dpy) return;
    xevent_t ev;
    memset(&ev, 0, sizeof ev);
    ev.xclient.type = 33;   /* ClientMessage */
    ev.xclient.window = window;
    ev.xclient.message_type = internAtom(dpy, "_SWF_PostMessageAtom", 0);
    ev.xclient.format = 32;
    ev.xclient.l[0] = (long)window; ev.xclient.l[1] = EVENT_MESSAGE; ev.xclient.l[2] = (long)wparam;
    void *handler = setErrorHandler((void *)ignore_x_error);
    sendEvent(dpy, window, 0, 0, &ev);
    sync(dpy, 0);        /* the answer to the send comes now, to ignore_x_error */
    setErrorHandler(handler);
    closeDisplay(dpy);
}

/* the window a process registered, 0 if none */
static unsigned long window_of(int pid)
{
    char path[4096], display[256]; int p; unsigned long w, found = 0;
    event_file(path, sizeof path, "windows");
    FILE *f = fopen(path, "r");
    if (!f) return 0;
    while (fscanf(f, "%d %255s %lu", &p, display, &w) == 3)
        if (p == pid) found = w;
    fclose(f);
    return found;
}

static void notify(db_t *d, int16_t k2, int16_t num, uint32_t action)
{
    dbmessage_t msg;
    memset(&msg, 0, sizeof msg);
    int i = find(d, 0, K_PROINFO, 0, 0);
    if (i >= 0 && d->rec[i].size >= PROINFO_IDENT + 4) memcpy(&msg.prjIdFrom, d->rec[i].data + PROINFO_IDENT, 4);
    msg.handle = (uint32_t)window_of(getpid());
    msg.action = action; msg.programKey = (uint16_t)k2; msg.posIdFrom = (uint16_t)num;
    msg.prjIdTo = msg.prjIdFrom; msg.posIdTo = msg.posIdFrom;
    char path[4096], display[256]; int p; unsigned long w;
    event_file(path, sizeof path, "log");
    FILE *f = fopen(path, "ab");
    if (!f) return;
    fwrite(&msg, sizeof msg, 1, f);
    fclose(f);
    event_file(path, sizeof path, "windows");
    if (!(f = fopen(path, "r"))) return;
    while (fscanf(f, "%d %255s %lu", &p, display, &w) == 3)
        if (kill(p, 0) == 0) post(display, w, msg.handle);
    fclose(f);
    /* a program without a registered window (an FL program) writes the position's output before it saves it */
    if (action == POSITION_SAVE && !msg.handle) notify(d, k2, num, POSITION_WRITEXML);
}

int64_t FL_RegisterEvent_NET(void *window, int ctrl)
{
    char path[4096];
    const char *display = getenv("DISPLAY");
    event_file(path, sizeof path, "log");
    FILE *f = fopen(path, "ab");
    if (f) { readAt = ftell(f); fclose(f); }
    event_file(path, sizeof path, "windows");
    if (!(f = fopen(path, "a"))) return 0;
    fprintf(f, "%d %s %lu\n", getpid(), display && *display ? display : ":0", (unsigned long)window);
    fclose(f);
    return EVENT_MESSAGE;
}

void FL_DBMessageInfo_NET(dbmessage_t *info)
{
    char path[4096];
    memset(info, 0, sizeof *info);
    event_file(path, sizeof path, "log");
    FILE *f = fopen(path, "rb");
    if (!f) return;
    if (readAt >= 0 && fseek(f, readAt, SEEK_SET) == 0 && fread(info, sizeof *info, 1, f) == 1)
        readAt += sizeof *info;
    fclose(f);
}

int16_t DBOpen(const char *path) { return open_db(path, 0); }
int16_t DBOpenReadOnly(const char *path) { return open_db(path, 1); }

int16_t DBClose(int16_t h)
{
    db_t *d = db(h);
    if (!d) return -1;
    for (int i = 0; i < d->count; i++) free(d->rec[i].data);
    free(d->rec); free(d->path);
    memset(d, 0, sizeof *d);
    return 0;
}

int16_t DBRead(int16_t h, int16_t k1, int16_t k2, int16_t num, int16_t size, void *data)
{
    db_t *d = db(h);
    if (!d) return -1;
    d->walk1 = k1; d->walk2 = k2;
    return deliver(d, find(d, 0, k1, k2, num), size, data);
}

/* ReadNext has no size: it copies the size of the record, as the caller's buffer is one record. */
int16_t DBReadNext(int16_t h, void *data)
{
    db_t *d = db(h);
    if (!d || d->walkAt < 0) return d ? 0 : -1;
    return deliver(d, find(d, d->walkAt, d->walk1, d->walk2, -1), INT16_MAX, data);
}

void DBGetKeys(int16_t *k1, int16_t *k2) { *k1 = lastKey1; *k2 = lastKey2; }

int16_t DBWrite(int16_t h, int16_t k1, int16_t k2, int16_t num, int16_t size, const void *data)
{
    db_t *d = db(h);
    if (!d || d->readOnly || k1 == K_WILD || k2 == K_WILD) return -1;
    if (num < 0) num = next_num(d, k1, k2);
    int i = find(d, 0, k1, k2, num);
    if (i >= 0) remove_at(d, i);
    add(d, k1, k2, num, size, data);
    d->current = d->walkAt = -1;
    int16_t result = save(d);
    if (result == 0 && k1 == K_POSINFO) notify(d, k2, num, POSITION_SAVE);
    return result;
}

int16_t DBWriteNext(int16_t h, const void *data)
{
    db_t *d = db(h);
    if (!d || d->readOnly || d->current < 0) return -1;
    record_t *r = &d->rec[d->current];
    memcpy(r->data, data, r->size);
    int16_t result = save(d);
    if (result == 0 && r->key1 == K_POSINFO) notify(d, r->key2, r->num, POSITION_SAVE);
    return result;
}

int16_t DBWriteAdd(int16_t h, int16_t k1, int16_t k2, int16_t num, int16_t size, const void *data)
{
    db_t *d = db(h);
    if (!d || d->readOnly || k1 == K_WILD || k2 == K_WILD) return -1;
    int16_t added = next_num(d, k1, k2);
    add(d, k1, k2, added, size, data);
    if (save(d) != 0) return -1;
    if (k1 == K_POSINFO) notify(d, k2, added, POSITION_SAVE);
    return added;
}

int16_t DBDel(int16_t h, int16_t k1, int16_t k2, int16_t num)
{
    db_t *d = db(h);
    if (!d || d->readOnly) return -1;
    int16_t deleted = 0;
    for (int i = d->count - 1; i >= 0; i--)
        if (matches(&d->rec[i], k1, k2, num)) { remove_at(d, i); deleted++; }
    d->current = d->walkAt = -1;
    if (save(d) != 0) return -1;
    if (deleted > 0 && k1 == K_POSINFO) notify(d, k2, num, POSITION_DELETE);
    return deleted;
}

int16_t DBDelNext(int16_t h)
{
    db_t *d = db(h);
    if (!d || d->readOnly || d->current < 0) return -1;
    record_t removed = d->rec[d->current];
    remove_at(d, d->current);
    d->walkAt = d->current; d->current = -1;
    int16_t result = save(d);
    if (result == 0 && removed.key1 == K_POSINFO) notify(d, removed.key2, removed.num, POSITION_DELETE);
    return result;
}

/* FLDBBase.dll names of the same functions */
int16_t DB_Open(const char *path) { return DBOpen(path); }
int16_t DB_OpenReadOnly(const char *path) { return DBOpenReadOnly(path); }
int16_t DB_Close(int16_t h) { return DBClose(h); }
int16_t DB_Read(int16_t h, int16_t k1, int16_t k2, int16_t n, int16_t s, void *p) { return DBRead(h, k1, k2, n, s, p); }
int16_t DB_ReadNext(int16_t h, void *p) { return DBReadNext(h, p); }
void DB_GetKeys(int16_t *k1, int16_t *k2) { DBGetKeys(k1, k2); }
int16_t DB_Write(int16_t h, int16_t k1, int16_t k2, int16_t n, int16_t s, const void *p) { return DBWrite(h, k1, k2, n, s, p); }
int16_t DB_WriteNext(int16_t h, const void *p) { return DBWriteNext(h, p); }
int16_t DB_WriteAdd(int16_t h, int16_t k1, int16_t k2, int16_t n, int16_t s, const void *p) { return DBWriteAdd(h, k1, k2, n, s, p); }
int16_t DB_Del(int16_t h, int16_t k1, int16_t k2, int16_t n) { return DBDel(h, k1, k2, n); }
int16_t DB_DelNext(int16_t h) { return DBDelNext(h); }
