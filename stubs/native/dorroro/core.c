/* Stand-in for the drug engine dorroro.dll, vidalhelper.dll and kernel32 LoadLibrary/FreeLibrary, used
   because the real engine and its database cannot be had here: the handle table, the data file
   (stubs/dorroro.dat, read from beside this library), start-up, list access and every _release. */
#define _GNU_SOURCE
#include "dorroro.h"
#include <dlfcn.h>
#include <pthread.h>
#include <stdarg.h>

static pthread_mutex_t mu = PTHREAD_MUTEX_INITIALIZER;

/* ---- data ---- */
typedef struct { int nf; char **f; } rec_t;
static rec_t *recs;
int NR;
static char *data;

cstr F(int r, int k) { return r < 0 || r >= NR ? NULL : k < recs[r].nf ? recs[r].f[k] : ""; }
int FI(int r, int k) { cstr s = F(r, k); return s ? atoi(s) : 0; }
double FD(int r, int k) { cstr s = F(r, k); return s ? atof(s) : 0; }
int is(int r, cstr kind) { return r >= 0 && r < NR && !strcmp(recs[r].f[0], kind); }

int find(cstr kind, int id)
{
	for (int r = 0; r < NR; r++)
		if (is(r, kind) && FI(r, 1) == id)
			return r;
	return -1;
}

int inlist(cstr l, int id)
{
	while (l && *l) {
		if (atoi(l) == id && *l != ',')
			return 1;
		l = strchr(l, ',');
		if (l)
			l++;
	}
	return 0;
}

cstr meta(cstr key)
{
	for (int r = 0; r < NR; r++)
		if (is(r, "META") && !strcmp(F(r, 1), key))
			return F(r, 2);
	return "";
}

/* lower case, with the accents of Latin letters (UTF-8 U+00C0..U+00FF, oe) taken off */
static void fold(cstr s, char *o, int max)
{
	static const char t[] = "aaaaaaaceeeeiiiidnooooo/ouuuuyts";
	int n = 0;
	for (; s && *s && n < max - 2; s++) {
		unsigned char c = *s;
		if (c == 0xC3 && s[1]) {
			o[n++] = t[(unsigned char)*++s & 0x1F];
		} else if (c == 0xC5 && ((unsigned char)s[1] == 0x92 || (unsigned char)s[1] == 0x93)) {
			o[n++] = 'o', o[n++] = 'e', s++;
		} else
			o[n++] = c < 0x80 && c >= 'A' && c <= 'Z' ? c + 32 : c;
	}
	o[n] = 0;
}

int match(cstr text, cstr pat)
{
	char a[1024], b[256];
	fold(text, a, sizeof a), fold(pat, b, sizeof b);
	return strstr(a, b) != NULL;
}

int prefix(cstr text, cstr pat)
{
	char a[1024], b[256];
	fold(text, a, sizeof a), fold(pat, b, sizeof b);
	return !strncmp(a, b, strlen(b));
}

static int load(void)
{
	if (data)
		return 0;
	char path[4096];
	Dl_info info;
	if (getenv("DORRORO_DATA"))
		snprintf(path, sizeof path, "%s", getenv("DORRORO_DATA"));
	else {
		if (!dladdr((void *)load, &info) || !info.dli_fname)
			return 21;
		snprintf(path, sizeof path, "%s", info.dli_fname);
		char *sl = strrchr(path, '/');
		snprintf(sl ? sl + 1 : path, sizeof path - (sl ? sl + 1 - path : 0), "dorroro.dat");
	}
	FILE *f = fopen(path, "rb");
	if (!f)
		return 21;
	fseek(f, 0, SEEK_END);
	long len = ftell(f);
	fseek(f, 0, SEEK_SET);
	char *d = malloc(len + 1);
	if (fread(d, 1, len, f) != (size_t)len) {
		fclose(f), free(d);
		return 21;
	}
	fclose(f);
	d[len] = 0;
	int cap = 0;
	for (char *line = strtok(d, "\n"); line; line = strtok(NULL, "\n")) {
		char *cr = strchr(line, '\r');
		if (cr)
			*cr = 0;
		if (!*line || *line == '#')
			continue;
		if (NR == cap)
			recs = realloc(recs, (cap = cap * 2 + 64) * sizeof *recs);
		rec_t *r = &recs[NR++];
		r->nf = 1;
		for (char *p = line; (p = strchr(p, '|')); p++)
			r->nf++;
		r->f = malloc(r->nf * sizeof *r->f);
		char *p = line;
		for (int k = 0; k < r->nf; k++) {
			r->f[k] = p;
			p = strchr(p, '|');
			if (p)
				*p++ = 0;
		}
	}
	data = d;
	return 0;
}

/* ---- objects ---- */
static obj **tab;
static int *gen, *freel, used, cap, nfree;

obj *onew(void)
{
	obj *o = calloc(1, sizeof *o);
	o->rec = -1;
	for (int k = 0; k < 8; k++)
		o->a[k] = -1;
	return o;
}

obj *add(obj *l)
{
	l->it = realloc(l->it, (l->n + 1) * sizeof *l->it);
	obj *o = onew();
	l->it[l->n++] = *o;
	free(o);
	return &l->it[l->n - 1];
}

obj *addrec(obj *l, int r)
{
	obj *o = add(l);
	o->rec = r;
	return o;
}

char *sdup(cstr s) { return s ? strdup(s) : NULL; }

char *fmt(cstr f, ...)
{
	char *s = NULL;
	va_list ap;
	va_start(ap, f);
	if (vasprintf(&s, f, ap) < 0)
		s = NULL;
	va_end(ap);
	return s;
}

static void copy(obj *d, const obj *o)
{
	*d = *o;
	for (int k = 0; k < 3; k++)
		d->s[k] = sdup(o->s[k]);
	d->it = o->n ? malloc(o->n * sizeof *o->it) : NULL;
	for (int i = 0; i < o->n; i++)
		copy(&d->it[i], &o->it[i]);
}

void ofree(obj *o)
{
	for (int k = 0; k < 3; k++)
		free(o->s[k]);
	for (int i = 0; i < o->n; i++)
		ofree(&o->it[i]);
	free(o->it);
}

i32 put(obj *o)
{
	pthread_mutex_lock(&mu);
	int i;
	if (nfree)
		i = freel[--nfree];
	else {
		if (used == cap) {
			cap = cap * 2 + 256;
			tab = realloc(tab, cap * sizeof *tab);
			gen = realloc(gen, cap * sizeof *gen);
			freel = realloc(freel, cap * sizeof *freel);
		}
		i = used++;
		gen[i] = 0;
	}
	tab[i] = o;
	gen[i] = (gen[i] + 1) & 0x7FF;
	if (!gen[i])
		gen[i] = 1;
	i32 h = gen[i] << 20 | (i + 1);
	pthread_mutex_unlock(&mu);
	return h;
}

i32 putrec(int r)
{
	if (r < 0)
		return 0;
	obj *o = onew();
	o->rec = r;
	return put(o);
}

static int slot(i32 h)
{
	int i = (h & 0xFFFFF) - 1;
	return h > 0 && i >= 0 && i < used && tab[i] && gen[i] == h >> 20 ? i : -1;
}

obj *get(i32 h)
{
	pthread_mutex_lock(&mu);
	int i = slot(h);
	obj *o = i < 0 ? NULL : tab[i];
	pthread_mutex_unlock(&mu);
	return o;
}

/* 0, stale and already released handles are ignored */
static void rel(i32 h)
{
	pthread_mutex_lock(&mu);
	int i = slot(h);
	obj *o = i < 0 ? NULL : tab[i];
	if (o)
		tab[i] = NULL, freel[nfree++] = i;
	pthread_mutex_unlock(&mu);
	if (o)
		ofree(o), free(o);
}

obj *productsOf(const i32 *ids, int n)
{
	obj *l = onew();
	for (int i = 0; i < n; i++) {
		int r = find("PRODUCT", ids[i]);
		if (r >= 0)
			addrec(l, r);
	}
	return l;
}

/* ---- start-up ---- */
i32 DalverexHelper_getDorroRoPath(i32 pid, char *path, i32 max)
{
	Dl_info info;
	if (!dladdr((void *)load, &info) || !info.dli_fname)
		return 1;
	snprintf(path, max, "%s", info.dli_fname);
	return 0;
}

i32 DalverexHelper_getDalverexProductName(i32 pid, char *name, i32 max)
{
	pthread_mutex_lock(&mu);
	int rc = load();
	pthread_mutex_unlock(&mu);
	if (rc)
		return rc;
	snprintf(name, max, "%s", meta("name"));
	return 0;
}

i32 DorroRo_getVersion(char *buf, i32 max)
{
	pthread_mutex_lock(&mu);
	int rc = load();
	pthread_mutex_unlock(&mu);
	snprintf(buf, max, "%s", rc ? "" : meta("version"));
	return rc;
}

i32 DorroRo_init(i32 *vapi, i32 pid)
{
	pthread_mutex_lock(&mu);
	int rc = load();
	pthread_mutex_unlock(&mu);
	if (rc)
		return rc;
	obj *o = onew();
	o->a[0] = pid;
	*vapi = put(o);
	return 0;
}

i32 DorroRo_initWithParameters(i32 *vapi, i32 pid, i32 argc, cstr *argv) { return DorroRo_init(vapi, pid); }

i64 DatabaseInfoService_getExtractionDate(i32 vapi) { return atoll(meta("extraction")); }

void String_release(void *p) { free(p); }

/* kernel32: LoadLibrary/FreeLibrary over dlopen, with their own small table */
static void *libs[64];

i32 LoadLibrary(cstr path)
{
	void *h = dlopen(path, RTLD_NOW);
	if (!h)
		return 0;
	pthread_mutex_lock(&mu);
	int i = 0;
	while (i < 64 && libs[i])
		i++;
	if (i < 64)
		libs[i] = h;
	pthread_mutex_unlock(&mu);
	if (i == 64)
		dlclose(h);
	return i < 64 ? i + 1 : 0;
}

i32 FreeLibrary(i32 h)
{
	pthread_mutex_lock(&mu);
	void *l = h > 0 && h <= 64 ? libs[h - 1] : NULL;
	if (l)
		libs[h - 1] = NULL;
	pthread_mutex_unlock(&mu);
	return l && !dlclose(l);
}

/* ---- lists: one item a fresh handle on a copy of the stored item ---- */
static i32 count(i32 h)
{
	obj *l = get(h);
	return l ? l->n : 0;
}

static i32 item(i32 h, i32 i)
{
	obj *l = get(h);
	if (!l || i < 0 || i >= l->n)
		return 0;
	obj *o = malloc(sizeof *o);
	copy(o, &l->it[i]);
	return put(o);
}

i32 view(i32 h, int k)
{
	obj *o = get(h);
	if (!o || k >= o->n)
		return 0;
	obj *c = malloc(sizeof *c);
	copy(c, k < 0 ? o : &o->it[k]);
	return put(c);
}

#define L(X) i32 X##_getCount(i32 h) { return count(h); } i32 X##_getItem(i32 h, i32 i) { return item(h, i); }
L(AldAtcList) L(AlertList) L(AllergyList) L(AsmrList) L(AtcList) L(Cim10List) L(CommonNameGroupList)
L(CommonNameGroupMoleculeCoupleList) L(CompositionList) L(ContraIndicationCim10CoupleList)
L(ContraIndicationEPPCoupleList) L(ContraIndicationProductCoupleList) L(DalverexList) L(DocumentList)
L(DrugSummarizedAlertCoupleList) L(EphmraList) L(FoodInteractionCommentCoupleList) L(IndicationGroupList)
L(IndicationList) L(IndicatorList) L(InteractionCoupleCommonNameGroupList) L(InteractionCoupleList)
L(ItemCompositionsCoupleList) L(MoleculeList) L(NumberOfDosesList) L(PackList) L(PosologyUnitList)
L(PrecautionCim10CoupleList) L(PrecautionEPPCoupleList) L(PrescriptionLineAnalysisList)
L(ProductAldAtcListCoupleList) L(ProductGenericGroupList) L(ProductIndicatorsList) L(ProductList)
L(ProductMoleculeCoupleList) L(ProductRouteListCoupleList) L(RedundantInteractionCommonNameGroupCoupleList)
L(RedundantInteractionCoupleList) L(RouteList) L(SimplePosologyAlertList) L(SmrList) L(UcdList)

/* a list of DoseUnit enum values: the item is the value itself */
i32 DoseUnitList_getCount(i32 h) { return count(h); }
i32 DoseUnitList_getItem(i32 h, i32 i)
{
	obj *l = get(h);
	return l && i >= 0 && i < l->n ? l->it[i].a[0] : -1;
}

/* every _release that DorroRo declares (finalizers call them, also with 0 after Dispose) */
#define R(X) void X##_release(i32 h) { rel(h); }
#include "releases.h"
