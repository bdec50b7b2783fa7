/* Stand-in for the drug engine dorroro.dll, used because the real engine cannot be had here: the search
   services. Each call builds a new list from dorroro.dat (names matched without regard to case or
   accents); a list search always returns a list, possibly empty; a single lookup returns 0 when nothing
   is found. */
#include "dorroro.h"

#define EACH(kind) for (int r = 0; r < NR; r++) if (is(r, kind))

static i32 byField(cstr kind, int k, int id)
{
	obj *l = onew();
	EACH(kind) if (FI(r, k) == id) addrec(l, r);
	return put(l);
}

static i32 byName(cstr kind, int k, cstr name, int pre)
{
	obj *l = onew();
	EACH(kind) if (pre ? prefix(F(r, k), name) : match(F(r, k), name)) addrec(l, r);
	return put(l);
}

/* records of kind whose ids are listed in field k of record r */
static void listed(obj *l, cstr kind, int r, int k)
{
	for (int q = 0; q < NR; q++)
		if (is(q, kind) && inlist(F(r, k), FI(q, 1)))
			addrec(l, q);
}

static i32 listedOf(cstr kind, int r, int k)
{
	obj *l = onew();
	if (r >= 0)
		listed(l, kind, r, k);
	return put(l);
}

static int product(int id) { return find("PRODUCT", id); }
static int has(obj *l, int r)
{
	for (int i = 0; i < l->n; i++)
		if (l->it[i].rec == r)
			return 1;
	return 0;
}

/* ---- class trees: ATC, EPHMRA, DALVEREX|id|parent|code|name ---- */
static int under(cstr kind, int c, int id)
{
	for (int r = find(kind, c), k = 0; r >= 0 && k < 32; r = find(kind, FI(r, 2)), k++)
		if (FI(r, 1) == id)
			return 1;
	return 0;
}

static int inClass(int p, cstr kind, int id)
{
	EACH(kind) if (inlist(F(p, 12), FI(r, 1)) && under(kind, FI(r, 1), id)) return 1;
	return 0;
}

static i32 productsInClass(cstr kind, int id)
{
	obj *l = onew();
	EACH("PRODUCT") if (inClass(r, kind, id)) addrec(l, r);
	return put(l);
}

static i32 classesOfCng(cstr kind, int cng)
{
	obj *l = onew();
	EACH("PRODUCT") if (FI(r, 3) == cng)
		for (int q = 0; q < NR; q++)
			if (is(q, kind) && inlist(F(r, 12), FI(q, 1)) && !has(l, q))
				addrec(l, q);
	return put(l);
}

static i32 root(cstr kind)
{
	EACH(kind) if (FI(r, 2) == 0) return putrec(r);
	return 0;
}

#define TREE(S, kind) \
	i32 S##_getChildren(i32 v, i32 id) { return byField(kind, 2, id); } \
	i32 S##_getParent(i32 v, i32 id) { int r = find(kind, id); return r < 0 ? 0 : putrec(find(kind, FI(r, 2))); } \
	i32 S##_getRootNode(i32 v) { return root(kind); } \
	i32 S##_searchByProductId(i32 v, i32 id) { return listedOf(kind, product(id), 12); }
TREE(AtcService, "ATC") TREE(EphmraService, "EPHMRA") TREE(DalverexService, "DALVEREX")
i32 AtcService_searchByCode(i32 v, cstr code) { return byName("ATC", 3, code, 1); }
i32 AtcService_searchByName(i32 v, cstr name) { return byName("ATC", 4, name, 0); }
i32 AtcService_searchByCommonNameGroupId(i32 v, i32 id) { return classesOfCng("ATC", id); }

/* ---- products ---- */
i32 ProductService_searchByName(i32 v, cstr name) { return byName("PRODUCT", 2, name, 0); }
i32 ProductService_searchByNameWithTypes(i32 v, cstr name, const i32 *types, i32 n)
{
	obj *l = onew();
	EACH("PRODUCT") if (match(F(r, 2), name)) {
		int ok = !n;
		for (int i = 0; i < n; i++)
			ok |= types[i] == FI(r, 9);
		if (ok)
			addrec(l, r);
	}
	return put(l);
}
i32 ProductService_searchByNameAndType(i32 v, cstr name, i32 type)
{
	return ProductService_searchByNameWithTypes(v, name, &type, type >= 0);
}
i32 ProductService_searchById(i32 v, i32 id) { return putrec(product(id)); }
i32 ProductService_searchByCommonNameGroupId(i32 v, i32 id) { return byField("PRODUCT", 3, id); }
i32 ProductService_searchByGenericGroupId(i32 v, i32 id) { return id ? byField("PRODUCT", 10, id) : put(onew()); }
i32 ProductService_searchByAtcId(i32 v, i32 id) { return productsInClass("ATC", id); }
i32 ProductService_searchByEphmraId(i32 v, i32 id) { return productsInClass("EPHMRA", id); }
i32 ProductService_searchByDalverexId(i32 v, i32 id) { return productsInClass("DALVEREX", id); }
i32 ProductService_searchByIndicationId(i32 v, i32 id)
{
	obj *l = onew();
	EACH("PRODUCT") if (inlist(F(r, 13), id)) addrec(l, r);
	return put(l);
}
i32 ProductService_searchByMoleculeIdAndType(i32 v, i32 mol, i32 type)
{
	obj *l = onew();
	EACH("COMPO") if (FI(r, 2) == mol && (type < 0 || FI(r, 3) == type)) {
		int p = product(FI(r, 1));
		if (p >= 0 && !has(l, p))
			addrec(l, p);
	}
	return put(l);
}
i32 ProductService_getSmr(i32 v, i32 id) { return byField("SMR", 2, id); }
i32 ProductService_getAsmr(i32 v, i32 id) { return byField("ASMR", 2, id); }
i32 ProductService_getPrescriptionMode(i32 v, i32 id) { return putrec(product(id)); }

/* one couple per product: the product record, with its listed indicators (a[0] = id) or routes */
i32 ProductService_searchProductIndicatorsByProductIds(i32 v, const i32 *ids, i32 n)
{
	obj *l = productsOf(ids, n);
	for (int i = 0; i < l->n; i++) {
		cstr s = F(l->it[i].rec, 14);
		for (; *s; s = strchr(s, ',') ? strchr(s, ',') + 1 : "")
			add(&l->it[i])->a[0] = atoi(s);
	}
	return put(l);
}
i32 ProductService_searchProductRoutesCouplesByProductIds(i32 v, const i32 *ids, i32 n)
{
	obj *l = productsOf(ids, n);
	for (int i = 0; i < l->n; i++)
		listed(&l->it[i], "ROUTE", l->it[i].rec, 15);
	return put(l);
}
i32 GenericGroupService_searchByProductId(i32 v, i32 id)
{
	obj *l = onew();
	int p = product(id);
	if (FI(p, 10))
		addrec(l, p);
	return put(l);
}
i32 CompanyService_searchByProductId(i32 v, i32 id) { return putrec(find("COMPANY", FI(product(id), 4))); }

/* ---- packs, UCD ---- */
i32 PackService_searchByProductId(i32 v, i32 id) { return byField("PACK", 2, id); }
i32 PackService_searchByName(i32 v, cstr name) { return byName("PACK", 3, name, 0); }
i32 PackService_searchByCip(i32 v, cstr cip)
{
	EACH("PACK") if (cip && (!strcmp(F(r, 4), cip) || !strcmp(F(r, 5), cip))) return putrec(r);
	return 0;
}
i32 UcdService_searchByProductId(i32 v, i32 id) { return byField("UCD", 2, id); }

/* ---- common names, composition, molecules ---- */
i32 CommonNameGroupService_searchByName(i32 v, cstr name) { return byName("CNG", 2, name, 0); }
i32 CommonNameGroupService_searchByProductId(i32 v, i32 id) { return putrec(find("CNG", FI(product(id), 3))); }
i32 CommonNameGroupService_getGalenicForm(i32 v, i32 id) { return putrec(find("CNG", id)); }
i32 CommonNameGroupService_getRoute(i32 v, i32 id) { return listedOf("ROUTE", find("CNG", id), 4); }

i32 CompositionService_searchCompositionsByProduct(i32 v, i32 id, const i32 *types, i32 n)
{
	obj *l = onew();
	int p = product(id);
	if (p >= 0) {
		obj *c = addrec(l, p);
		EACH("COMPO") if (FI(r, 1) == id) {
			int ok = !n;
			for (int i = 0; i < n; i++)
				ok |= types[i] == FI(r, 3);
			if (ok)
				addrec(c, r);
		}
	}
	return put(l);
}

i32 MoleculeService_searchByName(i32 v, cstr name) { return byName("MOL", 2, name, 0); }
/* the molecules that are an active principle of some product */
i32 MoleculeService_searchOnlySecuredMoleculeByName(i32 v, cstr name)
{
	obj *l = onew();
	EACH("MOL") if (match(F(r, 2), name))
		for (int q = 0; q < NR; q++)
			if (is(q, "COMPO") && FI(q, 2) == FI(r, 1) && FI(q, 3) == 0) {
				addrec(l, r);
				break;
			}
	return put(l);
}

/* ---- indications, CIM10, allergies ---- */
i32 IndicationService_searchByName(i32 v, cstr name) { return byName("IND", 2, name, 0); }
i32 IndicationService_searchByProductId(i32 v, i32 id) { return listedOf("IND", product(id), 13); }
i32 IndicationGroupService_searchByName(i32 v, cstr name) { return byName("INDGRP", 2, name, 0); }
i32 Cim10Service_searchByCode(i32 v, cstr code) { return byName("CIM10", 2, code, 1); }
i32 Cim10Service_searchByName(i32 v, cstr name) { return byName("CIM10", 3, name, 0); }
i32 Cim10Service_searchByIndicationGroupId(i32 v, i32 id) { return byField("CIM10", 4, id); }
i32 AllergyService_searchByName(i32 v, cstr name) { return byName("ALLERGY", 2, name, 0); }

/* ---- documents, food, ALD, contraindications of a product ---- */
i32 DocumentService_getAllDocumentForProductId(i32 v, i32 id) { return byField("DOC", 2, id); }
i32 DocumentService_getMonoForProductId(i32 v, i32 id)
{
	EACH("DOC") if (FI(r, 2) == id && FI(r, 3) == 0) return putrec(r);
	return 0;
}
i32 FoodInteractionService_searchByProductId(i32 v, i32 id) { return byField("PFOOD", 1, id); }
i32 FoodInteractionService_searchByCommonNameGroupId(i32 v, i32 id)
{
	obj *l = onew();
	EACH("PFOOD") if (FI(product(FI(r, 1)), 3) == id) {
		int dupl = 0;
		for (int i = 0; i < l->n; i++)
			dupl |= FI(l->it[i].rec, 2) == FI(r, 2);
		if (!dupl)
			addrec(l, r);
	}
	return put(l);
}
i32 AldService_searchByProductIds(i32 v, const i32 *ids, i32 n)
{
	obj *l = productsOf(ids, n);
	for (int i = 0; i < l->n; i++)
		EACH("PALD") if (FI(r, 1) == FI(l->it[i].rec, 1)) addrec(&l->it[i], r);
	return put(l);
}
i32 ContraIndicationService_searchByProductId(i32 v, i32 id) { return byField("PCI", 1, id); }
