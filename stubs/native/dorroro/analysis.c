/* Stand-in for the drug engine dorroro.dll, used because the real engine cannot be had here: posology,
   contraindications and precautions, allergies, interactions, redundancy and the prescription analysis.
   Everything is computed from dorroro.dat; the patient and prescription-line JSON strings are written
   and read back by this file alone. */
#define _GNU_SOURCE
#include "dorroro.h"
#include <math.h>
#include <time.h>

#define EACH(kind) for (int r = 0; r < NR; r++) if (is(r, kind))

typedef struct { double age; int weight, bf, weeks, clcr; } pat_t;

static pat_t patient(const i64 *dob, int weight, int bf, int weeks, int clcr)
{
	pat_t p = { dob && *dob ? (time(NULL) - *dob) / 31557600.0 : -1, weight, bf, weeks, clcr };
	return p;
}

/* epp conditions of PCI/PPREC: preg, bf, age<N, age>N, clcr<N, w<N */
static int epp(cstr c, const pat_t *p)
{
	double n = atof(strpbrk(c, "<>") ? strpbrk(c, "<>") + 1 : "0");
	if (!strcmp(c, "preg")) return p->weeks > 0;
	if (!strcmp(c, "bf")) return p->bf > 0;
	if (!strncmp(c, "age<", 4)) return p->age >= 0 && p->age < n;
	if (!strncmp(c, "age>", 4)) return p->age > n;
	if (!strncmp(c, "clcr<", 5)) return p->clcr > 0 && p->clcr < n;
	if (!strncmp(c, "w<", 2)) return p->weight > 0 && p->weight < n;
	return 0;
}

/* a CIM10 record of the liver diseases (K70-K77), met by a hepatic insufficiency */
static int liver(int cim10) { return prefix(F(find("CIM10", cim10), 2), "K7"); }

static int in(const i32 *ids, int n, int id)
{
	for (int i = 0; i < n; i++)
		if (ids[i] == id)
			return 1;
	return 0;
}

/* contraindications (PCI, epp field 5, cim10 field 4) and precautions (PPREC, 4 and 3) */
static i32 byEpp(cstr kind, int ke, const i32 *ids, int n, pat_t p)
{
	obj *l = onew();
	EACH(kind) if (in(ids, n, FI(r, 1)) && epp(F(r, ke), &p)) addrec(l, r);
	return put(l);
}

static i32 byCim10(cstr kind, int kc, const i32 *ids, int n, const i32 *cim, int nc)
{
	obj *l = onew();
	EACH(kind) if (in(ids, n, FI(r, 1)) && in(cim, nc, FI(r, kc))) addrec(l, r);
	return put(l);
}

i32 ContraIndicationService_searchByProductsIdsAndEpp(i32 v, const i32 *ids, i32 n, i64 *dob, i32 w, i32 bf, i32 weeks, i32 clcr, i32 g)
{
	return byEpp("PCI", 5, ids, n, patient(dob, w, bf, weeks, clcr));
}
i32 PrecautionService_searchByProductIdsAndEpp(i32 v, const i32 *ids, i32 n, i64 *dob, i32 w, i32 bf, i32 weeks, i32 clcr, i32 g)
{
	return byEpp("PPREC", 4, ids, n, patient(dob, w, bf, weeks, clcr));
}
i32 ContraIndicationService_searchContraIndicationCim10CoupleByIds(i32 v, const i32 *ids, i32 n, const i32 *cim, i32 nc)
{
	return byCim10("PCI", 4, ids, n, cim, nc);
}
i32 PrecautionService_searchPrecautionCim10CoupleByIds(i32 v, const i32 *ids, i32 n, const i32 *cim, i32 nc)
{
	return byCim10("PPREC", 3, ids, n, cim, nc);
}

/* ---- molecules of a drug (a PRODUCT or a CNG record): COMPO records, one per molecule ---- */
static int compos(int d, int *out, int max)
{
	int n = 0;
	if (d < 0)
		return 0;
	EACH("COMPO") {
		int p = find("PRODUCT", FI(r, 1)), dup = 0;
		if (!(p == d || (is(d, "CNG") && FI(p, 3) == FI(d, 1))))
			continue;
		for (int i = 0; i < n; i++)
			dup |= FI(out[i], 2) == FI(r, 2);
		if (!dup && n < max)
			out[n++] = r;
	}
	return n;
}

/* the worst interaction (INTER record, severity >= min) between the active principles of a and b */
static int inter(int a, int b, int min)
{
	int ca[16], cb[16], na = compos(a, ca, 16), nb = compos(b, cb, 16), best = -1;
	for (int i = 0; i < na; i++)
		for (int j = 0; j < nb; j++)
			EACH("INTER") {
				int x = FI(ca[i], 2), y = FI(cb[j], 2);
				if (FI(ca[i], 3) || FI(cb[j], 3) || FI(r, 3) < min)
					continue;
				if (((FI(r, 1) == x && FI(r, 2) == y) || (FI(r, 1) == y && FI(r, 2) == x)) && (best < 0 || FI(r, 3) > FI(best, 3)))
					best = r;
			}
	return best;
}

/* an active principle common to a and b (MOL record) */
static int redundant(int a, int b)
{
	int ca[16], cb[16], na = compos(a, ca, 16), nb = compos(b, cb, 16);
	for (int i = 0; i < na; i++)
		for (int j = 0; j < nb; j++)
			if (!FI(ca[i], 3) && !FI(cb[j], 3) && FI(ca[i], 2) == FI(cb[j], 2))
				return find("MOL", FI(ca[i], 2));
	return -1;
}

static obj *records(cstr kind, const i32 *ids, int n)
{
	obj *l = onew();
	for (int i = 0; i < n; i++) {
		int r = find(kind, ids[i]);
		if (r >= 0)
			addrec(l, r);
	}
	return l;
}

static i32 pairs(cstr kind, const i32 *ids, int n, int min, int red)
{
	obj *d = records(kind, ids, n), *l = onew();
	for (int i = 0; i < d->n; i++)
		for (int j = i + 1; j < d->n; j++) {
			int a = d->it[i].rec, b = d->it[j].rec, x = red ? redundant(a, b) : inter(a, b, min);
			if (x < 0)
				continue;
			obj *c = add(l);
			c->a[0] = a, c->a[1] = b;
			if (red)
				c->a[2] = x;
			else
				c->rec = x;
		}
	ofree(d), free(d);
	if (red)
		return put(l);
	obj *res = onew();          /* InteractionResult: one object holding the couple list */
	res->n = l->n, res->it = l->it;
	free(l);
	return put(res);
}

i32 InteractionService_searchInteractionCouplesForProductIds(i32 v, const i32 *ids, i32 n, i32 sev) { return pairs("PRODUCT", ids, n, sev, 0); }
i32 InteractionService_searchInteractionCouplesForCommonNameGroupIds(i32 v, const i32 *ids, i32 n, i32 sev) { return pairs("CNG", ids, n, sev, 0); }
i32 RedundantInteractionService_searchRedundantInteractionByProductIds(i32 v, const i32 *ids, i32 n) { return pairs("PRODUCT", ids, n, 0, 1); }
i32 RedundantInteractionService_searchRedundantInteractionByCommonNameGroupIds(i32 v, const i32 *ids, i32 n) { return pairs("CNG", ids, n, 0, 1); }

/* ---- allergies: the molecules of the drugs that are among the given ones ---- */
i32 AllergyService_getAlertsOnAllergiesMolecules(i32 v, const i32 *ids, i32 n, const i32 *mols, i32 nm)
{
	obj *d = records("PRODUCT", ids, n), *l = onew();
	for (int i = 0; i < d->n; i++) {
		int c[16], nc = compos(d->it[i].rec, c, 16);
		for (int k = 0; k < nc; k++)
			if (in(mols, nm, FI(c[k], 2))) {
				obj *x = add(l);
				x->a[0] = d->it[i].rec, x->a[1] = find("MOL", FI(c[k], 2));
			}
	}
	ofree(d), free(d);
	return put(l);
}

/* three lists by substance type: active principles, active excipients, other excipients */
i32 AllergyService_searchCommonNameGroupAllergyMoleculeAlerts(i32 v, const i32 *ids, i32 n, const i32 *mols, i32 nm)
{
	obj *d = records("CNG", ids, n), *l = onew();
	add(l), add(l), add(l);
	for (int i = 0; i < d->n; i++) {
		int c[16], nc = compos(d->it[i].rec, c, 16);
		for (int k = 0; k < nc; k++)
			if (in(mols, nm, FI(c[k], 2))) {
				int t = FI(c[k], 3);
				obj *x = add(&l->it[t == 0 ? 0 : t == 2 ? 1 : 2]);
				x->a[0] = d->it[i].rec, x->a[1] = find("MOL", FI(c[k], 2));
			}
	}
	ofree(d), free(d);
	return put(l);
}

/* ---- posology: POSO|cng|unit|usualMin|usualMax|maxPerDay|maxDays|mgPerUnit|text ---- */
static int poso(int cng)
{
	EACH("POSO") if (FI(r, 1) == cng) return r;
	return -1;
}
static int posoOfProduct(int id) { return poso(FI(find("PRODUCT", id), 3)); }

static const double perDay[] = { 1, 1, 1, 1 / 7.0, 1 / 30.0, 1 / 365.0, 0.5, 1, 24, 1440 };
static const double days[] = { 1 / 1440.0, 1 / 24.0, 1, 7, 30, 365 };
static double daily(double dose, int f) { return dose * (f >= 0 && f < 10 ? perDay[f] : 1); }

static void say(obj *l, char *m) { add(l)->s[0] = m; }

/* appends one item (text in s[0]) per finding: daily amount in a unit (unit >= 0) or in a DoseUnit (du >= 0), duration in days */
static void check(obj *l, int p, double amount, int unit, int du, double dur)
{
	if (p < 0) {
		say(l, fmt("Pas de posologie de référence pour ce médicament."));
		return;
	}
	cstr un = F(find("UNIT", FI(p, 2)), 2);
	double f = 1, mg = FD(p, 7);
	if (du >= 0) {
		static const double tomg[] = { 1, 1000, -1, 0.001 };
		if (du > 3 || tomg[du] < 0) {
			say(l, fmt("Posologie non vérifiée : unité de dose non évaluable pour ce médicament."));
			amount = -1;
		} else
			amount *= tomg[du], f = mg, un = "mg";
	} else if (unit >= 0 && unit != FI(p, 2)) {
		say(l, fmt("Posologie non vérifiée : la posologie de référence est exprimée en %s.", un));
		amount = -1;
	}
	if (amount > 0) {
		double lo = FD(p, 3) * f, hi = FD(p, 4) * f, max = FD(p, 5) * f;
		if (amount > max)
			say(l, fmt("Dose journalière de %g %s supérieure à la dose maximale de %g %s par jour.", amount, un, max, un));
		else if (amount > hi)
			say(l, fmt("Dose journalière de %g %s supérieure à la posologie usuelle (%g à %g %s par jour).", amount, un, lo, hi, un));
		else if (amount < lo)
			say(l, fmt("Dose journalière de %g %s inférieure à la posologie usuelle (%g à %g %s par jour).", amount, un, lo, hi, un));
	}
	if (dur > 0 && FI(p, 6) > 0 && dur > FI(p, 6))
		say(l, fmt("Durée de traitement de %g jours supérieure à la durée maximale de %d jours.", dur, FI(p, 6)));
}

i32 PosologyService_checkDailyDoseByProductId(i32 v, i32 id, double dose, i32 unit, i32 freq, i32 g, float age, float w, i32 h, i32 clcr, i32 hep, const i32 *ind, i32 ni, const i32 *rt, i32 nr)
{
	obj *l = onew();
	check(l, posoOfProduct(id), daily(dose, freq), unit, -1, 0);
	return put(l);
}
i32 PosologyService_checkDailyActivePrincipleDoseByProductId(i32 v, i32 id, double dose, i32 du, i32 freq, i32 g, float age, float w, i32 h, i32 clcr, i32 hep, const i32 *ind, i32 ni, const i32 *rt, i32 nr)
{
	obj *l = onew();
	check(l, posoOfProduct(id), daily(dose, freq), -1, du, 0);
	return put(l);
}
i32 PosologyService_checkTreatmentDurationByProductId(i32 v, i32 id, i32 value, i32 type, i32 g, float age, float w, i32 h, i32 clcr, i32 hep, const i32 *ind, i32 ni, const i32 *rt, i32 nr)
{
	obj *l = onew();
	check(l, posoOfProduct(id), 0, -1, -1, value * (type >= 0 && type < 6 ? days[type] : 1));
	return put(l);
}

/* the doses of the product, with as alerts its contraindications and precautions that the patient's terrain meets */
i32 PosologyService_searchDosesByProductId(i32 v, i32 id, i32 g, float age, float w, i32 h, i32 clcr, i32 hep, const i32 *ind, i32 ni, const i32 *rt, i32 nr)
{
	obj *l = onew();
	int p = posoOfProduct(id);
	pat_t pt = { age > 0 ? age : -1, (int)w, 0, 0, clcr };
	if (p >= 0) {
		obj *d = add(l);
		d->a[0] = find("UNIT", FI(p, 2));
		d->v[0] = FD(p, 3), d->v[1] = FD(p, 4), d->v[2] = FD(p, 5);
		EACH("PCI") if (FI(r, 1) == id && (epp(F(r, 5), &pt) || (hep > 0 && liver(FI(r, 4)))))
			say(d, fmt("Contre-indication : %s.", F(find("CI", FI(r, 2)), 2)));
		EACH("PPREC") if (FI(r, 1) == id && epp(F(r, 4), &pt))
			say(d, fmt("Précaution : %s.", F(find("PREC", FI(r, 2)), 2)));
	}
	return put(l);
}

char *PosologyService_getAmmPosologyByProductId(i32 v, i32 id) { return sdup(F(posoOfProduct(id), 8) ? F(posoOfProduct(id), 8) : ""); }

i32 PosologyService_getAllUnits(i32 v, i32 page, i32 size)
{
	obj *l = onew();
	int i = 0, first = (page > 0 ? page - 1 : 0) * size;
	EACH("UNIT") if (i++ >= first && l->n < size) addrec(l, r);
	return put(l);
}
static i32 units(int cng)
{
	obj *l = onew();
	EACH("UNIT") if (inlist(F(cng, 6), FI(r, 1))) addrec(l, r);
	return put(l);
}
i32 PosologyService_searchPosologyUnitByProductId(i32 v, i32 id) { return units(find("CNG", FI(find("PRODUCT", id), 3))); }
i32 PosologyService_searchPosologyUnitByCommonNameGroupId(i32 v, i32 id) { return units(find("CNG", id)); }
static i32 doseUnits(int cng)
{
	obj *l = onew();
	for (cstr s = cng < 0 ? "" : F(cng, 5); *s; s = strchr(s, ',') ? strchr(s, ',') + 1 : "")
		add(l)->a[0] = atoi(s);
	return put(l);
}
i32 PosologyService_searchDoseUnitByProductId(i32 v, i32 id) { return doseUnits(find("CNG", FI(find("PRODUCT", id), 3))); }
i32 PosologyService_searchDoseUnitByCommonNameGroupId(i32 v, i32 id) { return doseUnits(find("CNG", id)); }

/* ---- prescription analysis ---- */
static char *ids(const i32 *a, int n)
{
	char *s = sdup("");
	for (int i = 0; i < n; i++) {
		char *t = fmt("%s%s%d", s, i ? "," : "", a[i]);
		free(s), s = t;
	}
	return s;
}

char *DrugPrescriptionAnalysisService_patientFromObjToJson(i32 v, i64 *dob, i32 g, i32 w, i32 h, i32 weeks, i32 bf, i32 clcr, i32 hep,
	const i32 *al, i32 nal, const i32 *mol, i32 nmol, const i32 *cim, i32 ncim)
{
	char *a = ids(al, nal), *m = ids(mol, nmol), *c = ids(cim, ncim);
	char *s = fmt("{\"dateOfBirth\":%lld,\"gender\":%d,\"weight\":%d,\"height\":%d,\"weeksOfAmenorrhea\":%d,\"breastFeeding\":%d,"
		"\"creatin\":%d,\"hepaticInsufficiency\":%d,\"allergies\":[%s],\"molecules\":[%s],\"pathologies\":[%s]}",
		(long long)(dob ? *dob : 0), g, w, h, weeks, bf, clcr, hep, a, m, c);
	free(a), free(m), free(c);
	return s;
}

static char *line(double dose, int unit, int du, int freq, const i32 *ind, int ni, const i32 *rt, int nr, int id, int type, int dur, int dt)
{
	char *a = ids(ind, ni), *b = ids(rt, nr);
	char *s = fmt("{\"drugId\":%d,\"drugType\":%d,\"dose\":%g,\"unitId\":%d,\"doseUnit\":%d,\"frequencyType\":%d,"
		"\"duration\":%d,\"durationType\":%d,\"indications\":[%s],\"routes\":[%s]}", id, type, dose, unit, du, freq, dur, dt, a, b);
	free(a), free(b);
	return s;
}
char *DrugPrescriptionAnalysisService_prescriptionLineInDosesFromObjToJson(i32 v, double dose, i32 unit, i32 freq, const i32 *ind, i32 ni,
	const i32 *rt, i32 nr, i32 id, i32 type, i32 dur, i32 dt)
{
	return line(dose, unit, -1, freq, ind, ni, rt, nr, id, type, dur, dt);
}
char *DrugPrescriptionAnalysisService_prescriptionLineInActivePrincipleDosesFromObjToJson(i32 v, double dose, i32 du, i32 freq, const i32 *ind, i32 ni,
	const i32 *rt, i32 nr, i32 id, i32 type, i32 dur, i32 dt)
{
	return line(dose, -1, du, freq, ind, ni, rt, nr, id, type, dur, dt);
}

static double jnum(cstr j, cstr key)
{
	char k[64];
	snprintf(k, sizeof k, "\"%s\":", key);
	cstr p = j ? strstr(j, k) : NULL;
	return p ? atof(p + strlen(k)) : -1;
}
static int jarr(cstr j, cstr key, i32 *out, int max)
{
	char k[64];
	int n = 0;
	snprintf(k, sizeof k, "\"%s\":[", key);
	cstr p = j ? strstr(j, k) : NULL;
	for (p = p ? p + strlen(k) : "]"; *p != ']' && n < max; p = strchr(p, ',') && strchr(p, ',') < strchr(p, ']') ? strchr(p, ',') + 1 : "]")
		out[n++] = atoi(p);
	return n;
}

/* the drug of a line: a CNG (type 0), a product (1), a pack's or a UCD's product (2, 3) */
static int drug(cstr j)
{
	int id = jnum(j, "drugId"), t = jnum(j, "drugType");
	if (t == 0) return find("CNG", id);
	if (t == 2) return find("PRODUCT", FI(find("PACK", id), 2));
	if (t == 3) return find("PRODUCT", FI(find("UCD", id), 2));
	return find("PRODUCT", id);
}

/* adds an alert to a line, once: a CNG line meets the same finding through each of its products */
static void alert(obj *line, cstr type, char *title, char *comment)
{
	for (int i = 0; i < line->n; i++)
		if (!strcmp(line->it[i].s[0], type) && !strcmp(line->it[i].s[1], title)) {
			free(title), free(comment);
			return;
		}
	obj *a = add(line);
	a->s[0] = sdup(type), a->s[1] = title, a->s[2] = comment;
}

static const char *sevName[] = { "À prendre en compte", "Précaution d'emploi", "Association déconseillée", "Contre-indication" };

/* one item per line: drug id a[0], name s[0], summarized alerts a[1..7], alerts as items (type, title, comment) */
static obj *analyse(cstr pj, cstr *lines, int n)
{
	i32 al[32], mol[64], cim[32];
	int nal = jarr(pj, "allergies", al, 32), nmol = jarr(pj, "molecules", mol, 32), ncim = jarr(pj, "pathologies", cim, 32);
	int hep = jnum(pj, "hepaticInsufficiency") > 0;
	i64 dob = jnum(pj, "dateOfBirth") > 0 ? jnum(pj, "dateOfBirth") : 0;
	pat_t pt = patient(&dob, jnum(pj, "weight"), jnum(pj, "breastFeeding"), jnum(pj, "weeksOfAmenorrhea"), jnum(pj, "creatin"));
	for (int i = 0; i < nal; i++) {
		cstr s = F(find("ALLERGY", al[i]), 3);
		for (; s && *s && nmol < 64; s = strchr(s, ',') ? strchr(s, ',') + 1 : "")
			mol[nmol++] = atoi(s);
	}
	obj *res = onew();
	for (int i = 0; i < n; i++) {
		int d = drug(lines[i]), c[16], nc = compos(d, c, 16);
		obj *L = add(res);
		L->a[0] = d < 0 ? (int)jnum(lines[i], "drugId") : FI(d, 1);
		L->s[0] = sdup(d < 0 ? "Médicament inconnu" : F(d, 2));
		int sum[8] = { 0, 1, 3, 4, 1, 1, 1, 1 };
		for (int k = 0; k < nc; k++)
			if (in(mol, nmol, FI(c[k], 2)))
				alert(L, "ALLERGY", fmt("Allergie : %s", F(find("MOL", FI(c[k], 2)), 2)),
					fmt("%s contient %s, molécule à laquelle le patient est allergique.", F(d, 2), F(find("MOL", FI(c[k], 2)), 2))), sum[1] = 0;
		EACH("PCI") {
			int p = find("PRODUCT", FI(r, 1));
			if (d < 0 || (p != d && !(is(d, "CNG") && FI(p, 3) == FI(d, 1))))
				continue;
			int byCim = in(cim, ncim, FI(r, 4)) || (hep > 0 && liver(FI(r, 4)));
			if (!byCim && !epp(F(r, 5), &pt))
				continue;
			int abs = FI(r, 3) == 1;
			alert(L, "CONTRA_INDICATION", fmt("Contre-indication %s : %s", abs ? "absolue" : "relative", F(find("CI", FI(r, 2)), 2)),
				byCim ? fmt("Pathologie du patient : %s %s.", F(find("CIM10", FI(r, 4)), 2), F(find("CIM10", FI(r, 4)), 3))
				      : fmt("Terrain du patient (%s).", F(r, 5)));
			sum[2] = abs || sum[2] == 1 ? 1 : 0;
		}
		EACH("PPREC") {
			int p = find("PRODUCT", FI(r, 1));
			if (d < 0 || (p != d && !(is(d, "CNG") && FI(p, 3) == FI(d, 1))))
				continue;
			int byCim = in(cim, ncim, FI(r, 3));
			if (!byCim && !epp(F(r, 4), &pt))
				continue;
			alert(L, "PRECAUTION", fmt("Précaution : %s", F(find("PREC", FI(r, 2)), 2)),
				byCim ? fmt("Pathologie du patient : %s %s.", F(find("CIM10", FI(r, 3)), 2), F(find("CIM10", FI(r, 3)), 3))
				      : fmt("Terrain du patient (%s).", F(r, 4)));
			sum[6] = 0;
		}
		obj pl = { 0 };
		int dt = jnum(lines[i], "durationType");
		check(&pl, poso(is(d, "CNG") ? FI(d, 1) : FI(d, 3)), daily(jnum(lines[i], "dose"), jnum(lines[i], "frequencyType")),
			jnum(lines[i], "unitId"), jnum(lines[i], "doseUnit"), jnum(lines[i], "duration") * (dt >= 0 && dt < 6 ? days[dt] : 1));
		for (int k = 0; k < pl.n; k++)
			alert(L, "POSOLOGY", sdup("Posologie"), sdup(pl.it[k].s[0])), sum[5] = 0;
		ofree(&pl);
		for (int j = 0; j < n; j++) {
			int e = drug(lines[j]), m, x;
			if (j == i || e < 0 || d < 0)
				continue;
			if ((m = redundant(d, e)) >= 0)
				alert(L, "REDUNDANT_ACTIVE_INGREDIENT", fmt("Redondance : %s", F(m, 2)),
					fmt("%s et %s contiennent tous deux %s.", F(d, 2), F(e, 2), F(m, 2))), sum[7] = 0;
			if ((x = inter(d, e, 0)) >= 0) {
				alert(L, "DRUG_INTERACTION", fmt("%s : %s + %s", sevName[FI(x, 3) & 3], F(d, 2), F(e, 2)), sdup(F(x, 4)));
				sum[3] = sum[3] == 4 || FI(x, 3) > sum[3] ? FI(x, 3) : sum[3];
			}
		}
		memcpy(L->a + 1, sum + 1, 7 * sizeof *sum);
	}
	return res;
}

static const char *types[] = { "PRECAUTION", "CONTRA_INDICATION", "ALLERGY", "POSOLOGY", "PHYSICO_CHEMICAL_INTERACTION",
	"WARNING", "SIDE_EFFECT", "SURVEILLANCE", "REDUNDANT_ACTIVE_INGREDIENT", "DRUG_INTERACTION" };

i32 DrugPrescriptionAnalysisService_getAlertsWithoutAlertTypes(i32 v, cstr pj, cstr *lines, i32 n, const i32 *without, i32 nw)
{
	obj *res = analyse(pj, lines, n);
	for (int i = 0; i < res->n; i++) {
		obj *L = &res->it[i];
		int k = 0;
		for (int a = 0; a < L->n; a++) {
			int drop = 0;
			for (int w = 0; w < nw; w++)
				drop |= without[w] >= 0 && without[w] < 10 && !strcmp(L->it[a].s[0], types[without[w]]);
			if (drop)
				ofree(&L->it[a]);
			else
				L->it[k++] = L->it[a];
		}
		L->n = k;
	}
	return put(res);
}

i32 DrugPrescriptionAnalysisService_getSummarizedAlert(i32 v, cstr pj, cstr *lines, i32 n) { return put(analyse(pj, lines, n)); }

char *DrugPrescriptionAnalysisService_getAlertsAsHTML(i32 v, cstr pj, cstr *lines, i32 n)
{
	obj *res = analyse(pj, lines, n);
	char *html = NULL;
	size_t len;
	FILE *f = open_memstream(&html, &len);
	fprintf(f, "<html><head><meta charset=\"utf-8\"><title>Analyse de l'ordonnance</title></head><body>\n<h1>Analyse de l'ordonnance</h1>\n");
	for (int i = 0; i < res->n; i++) {
		obj *L = &res->it[i];
		fprintf(f, "<h2>%s</h2>\n%s", L->s[0], L->n ? "<ul>\n" : "<p>Aucune alerte.</p>\n");
		for (int a = 0; a < L->n; a++)
			fprintf(f, "<li class=\"%s\"><b>%s</b><br>%s</li>\n", L->it[a].s[0], L->it[a].s[1], L->it[a].s[2]);
		fprintf(f, "%s", L->n ? "</ul>\n" : "");
	}
	fprintf(f, "</body></html>\n");
	fclose(f);
	ofree(res), free(res);
	return html;
}

/* cost: the boxes that the prescribed amount needs, over the packs of the line's product(s), cheapest and dearest */
i32 DrugPrescriptionAnalysisService_getPrescriptionCostAnalysis(i32 v, cstr *lines, i32 n)
{
	obj *c = onew();
	c->a[0] = c->a[1] = 0;
	for (int i = 0; i < n; i++) {
		int d = drug(lines[i]), p = poso(is(d, "CNG") ? FI(d, 1) : FI(d, 3)), dt = jnum(lines[i], "durationType");
		double amount = daily(jnum(lines[i], "dose"), jnum(lines[i], "frequencyType"));
		double dur = jnum(lines[i], "duration") * (dt >= 0 && dt < 6 ? days[dt] : 1), lo = -1, hi = -1;
		if (jnum(lines[i], "doseUnit") >= 0 && p >= 0)
			amount = amount * (jnum(lines[i], "doseUnit") == 1 ? 1000 : 1) / FD(p, 7);
		double need = ceil(amount * (dur > 0 ? dur : 1));
		EACH("PACK") {
			int pr = find("PRODUCT", FI(r, 2));
			if (d < 0 || need <= 0 || FI(r, 6) <= 0 || (pr != d && !(is(d, "CNG") && FI(pr, 3) == FI(d, 1))))
				continue;
			double price = ceil(need / FI(r, 6)) * FD(r, 7);
			lo = lo < 0 || price < lo ? price : lo;
			hi = price > hi ? price : hi;
		}
		if (lo < 0)
			c->a[1]++;
		else
			c->a[0]++, c->v[0] += hi, c->v[1] += lo;
	}
	return put(c);
}
