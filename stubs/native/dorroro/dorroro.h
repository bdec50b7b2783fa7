/* Stand-in for the drug engine dorroro.dll (with vidalhelper.dll and kernel32 LoadLibrary/FreeLibrary),
   used because the real engine and its database cannot be had here: shared declarations.
   Objects handed to the C# side are small int handles into a locked table (core.c); each object is a
   plain obj: a record of the data file (rec), ints (a), doubles (v), owned strings (s) and items (it). */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <stdio.h>

typedef int32_t i32;
typedef int64_t i64;
typedef const char *cstr;

typedef struct obj {
	int rec;            /* record index into the data, -1 if none */
	int a[8];           /* ints: sub-records, ids or enum values */
	double v[3];
	char *s[3];         /* owned strings */
	int n;              /* items, for lists (and objects holding one list) */
	struct obj *it;
} obj;

#pragma GCC visibility push(hidden)
/* core.c: data */
extern int NR;
cstr F(int r, int k);                 /* field k of record r ("" when absent, NULL when r < 0) */
int FI(int r, int k);
double FD(int r, int k);
int is(int r, cstr kind);
int find(cstr kind, int id);          /* record of this kind whose field 1 is id, or -1 */
int inlist(cstr list, int id);        /* id in a comma-separated list */
int match(cstr text, cstr pattern);   /* case- and accent-insensitive substring */
int prefix(cstr text, cstr pattern);
cstr meta(cstr key);

/* core.c: objects */
obj *onew(void);                      /* zeroed, rec and a[] = -1 */
obj *add(obj *l);                     /* appends a fresh item to l and returns it */
obj *addrec(obj *l, int r);
i32 put(obj *o);                      /* hands o out as a new handle (frees o itself) */
i32 putrec(int r);                    /* a new object on record r, or 0 when r < 0 */
obj *get(i32 h);
char *sdup(cstr s);
char *fmt(cstr f, ...);               /* malloc'd printf */
obj *productsOf(const i32 *ids, int n);  /* product records of ids, as a temporary list */
void ofree(obj *o);
i32 view(i32 h, int k);                /* a copy of o (its it[k] when k >= 0): views and sub-lists of o */
#pragma GCC visibility pop
