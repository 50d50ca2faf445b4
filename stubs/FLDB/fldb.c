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
 * Built by 007_Zennelia/src/Zennelia.csproj into bin/ as libfldb900.so and libFLDBBase.so.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <stdint.h>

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
    return save(d);
}

int16_t DBWriteNext(int16_t h, const void *data)
{
    db_t *d = db(h);
    if (!d || d->readOnly || d->current < 0) return -1;
    memcpy(d->rec[d->current].data, data, d->rec[d->current].size);
    return save(d);
}

int16_t DBWriteAdd(int16_t h, int16_t k1, int16_t k2, int16_t num, int16_t size, const void *data)
{
    db_t *d = db(h);
    if (!d || d->readOnly || k1 == K_WILD || k2 == K_WILD) return -1;
    int16_t added = next_num(d, k1, k2);
    add(d, k1, k2, added, size, data);
    return save(d) == 0 ? added : -1;
}

int16_t DBDel(int16_t h, int16_t k1, int16_t k2, int16_t num)
{
    db_t *d = db(h);
    if (!d || d->readOnly) return -1;
    int16_t deleted = 0;
    for (int i = d->count - 1; i >= 0; i--)
        if (matches(&d->rec[i], k1, k2, num)) { remove_at(d, i); deleted++; }
    d->current = d->walkAt = -1;
    return save(d) == 0 ? deleted : -1;
}

int16_t DBDelNext(int16_t h)
{
    db_t *d = db(h);
    if (!d || d->readOnly || d->current < 0) return -1;
    remove_at(d, d->current);
    d->walkAt = d->current; d->current = -1;
    return save(d);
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

/* The engine's change notifications between programs: there are no other FL programs here,
 * so registering succeeds and there is never a message. */
int64_t FL_RegisterEvent_NET(void *window, int ctrl) { return 0; }
void FL_DBMessageInfo_NET(void *info) { }
