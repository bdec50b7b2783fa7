/* Stand-in for the drug engine dorroro.dll, used because the real engine cannot be had here: the
   getters of the domain objects, each reading a field of the object's record in dorroro.dat (field
   numbers as in the file's comments) or a value that a service stored in the object. */
#include "dorroro.h"

#define O obj *o = get(h)
#define GS(N, k) cstr N(i32 h) { O; return o ? F(o->rec, k) : NULL; }
#define GI(N, k) i32 N(i32 h) { O; return o ? FI(o->rec, k) : 0; }
#define GF(N, k) float N(i32 h) { O; return o ? (float)FD(o->rec, k) : 0; }
#define GD(N, k) i64 N(i32 h) { O; return o ? atoll(F(o->rec, k)) : 0; }
#define GC(N, k) char N(i32 h) { O; return o && FI(o->rec, k) ? 1 : 0; }
#define GM(N, k) char N(i32 h) { O; return o && F(o->rec, 11)[k] == '1'; }
#define GR(N, kind, k) i32 N(i32 h) { O; return o ? putrec(find(kind, FI(o->rec, k))) : 0; }
#define GSELF(N) i32 N(i32 h) { O; return o ? putrec(o->rec) : 0; }
#define GO(N, k) i32 N(i32 h) { O; return o ? putrec(o->a[k]) : 0; }
#define GA(N, k) i32 N(i32 h) { O; return o ? o->a[k] : 0; }
#define GT(N, k) cstr N(i32 h) { O; return o ? o->s[k] : NULL; }
#define GV(N, k) double N(i32 h) { O; return o ? o->v[k] : 0; }
#define GW(N, k) i32 N(i32 h) { return view(h, k); }

/* records: class trees (ATC, EPHMRA, DALVEREX|id|parent|code|name) and the simple id|name kinds */
GI(Atc_getId, 1) GS(Atc_getCode, 3) GS(Atc_getName, 4)
GI(Ephmra_getId, 1) GS(Ephmra_getCode, 3) GS(Ephmra_getName, 4)
GI(Dalverex_getId, 1) GS(Dalverex_getCode, 3) GS(Dalverex_getName, 4)
GS(Ald_getName, 2) GI(Allergy_getId, 1) GS(Allergy_getName, 2)
GI(Cim10_getId, 1) GS(Cim10_getCode, 2) GS(Cim10_getName, 3)
GI(CommonNameGroup_getId, 1) GS(CommonNameGroup_getName, 2) GS(GalenicForm_getName, 3)
GS(Company_getName, 2) GS(ContraIndication_getName, 2) GS(Precaution_getName, 2)
GS(FoodInteraction_getName, 2) GS(Route_getName, 2)
GI(Indication_getId, 1) GS(Indication_getName, 2) GI(IndicationGroup_getId, 1) GS(IndicationGroup_getName, 2)
GI(Molecule_getId, 1) GS(Molecule_getName, 2) GC(Molecule_isAllergyAlert, 3)
GI(PosologyUnit_getId, 1) GS(PosologyUnit_getName, 2)
GI(Document_getType, 3) GS(Document_getUrlAsString, 4)
GI(Smr_getId, 1) GI(Smr_getDegree, 3) GD(Smr_getDate, 4) GS(Smr_getComment, 5) GS(Smr_getUrl, 6)
GI(Asmr_getId, 1) GI(Asmr_getDegree, 3) GD(Asmr_getDate, 4) GS(Asmr_getComment, 5) GS(Asmr_getUrl, 6)
GS(Ucd_getCode, 3) GS(Ucd_getCode13, 4) GS(Ucd_getName, 5) GI(Ucd_getMarketStatus, 6)

/* PRODUCT|id|name|cngId|companyId|marketStatus|genericType|vigilance|drugInSport|productType|genericGroupId|prescMode */
GI(Product_getId, 1) GS(Product_getName, 2) GI(Product_getCommonNameGroupId, 3) GI(Product_getMarketStatus, 5)
GI(Product_getGenericType, 6) GI(Product_getVigilance, 7) GC(Product_getDrugInSport, 8)
GM(PrescriptionMode_isInitiallyPrescribedByHospital, 0) GM(PrescriptionMode_isInitiallyPrescribedBySpecialist, 1)
GM(PrescriptionMode_isPrescribedByHospital, 2) GM(PrescriptionMode_isPrescribedBySpecialist, 3)
GM(PrescriptionMode_isRenewalBySpecialist, 4) GM(PrescriptionMode_isSpecificMonitoring, 5)
GW(ProductGenericGroup_getGenericGroup, -1) GI(GenericGroup_getId, 10)

/* PACK|id|productId|name|cip7|cip13|dose|publicPrice|pricePerDose|refundingBase|refundingRate|marketStatus|genericType|dispensationPlace|narcotic */
GI(Pack_getProductId, 2) GS(Pack_getName, 3) GS(Pack_getCip, 4) GS(Pack_getCip13, 5) GS(Pack_getDose, 6)
GF(Pack_getPublicPrice, 7) GF(Pack_getPricePerDose, 8) GF(Pack_getRefundingBase, 9) GS(Pack_getRefundingRateValue, 10)
GI(Pack_getMarketStatus, 11) GI(Pack_getGenericType, 12) GI(Pack_getDispensationPlace, 13) GC(Pack_isNarcoticPrescription, 14)

/* couples on link records: COMPO|product|molecule|type, PALD|product|ald|opinion, PFOOD|product|food|comment,
   PCI|product|ci|type|cim10|epp, PPREC|product|precaution|cim10|epp */
GR(Composition_getMolecule, "MOL", 2) GI(Composition_getType, 3)
GR(AldAtc_getAld, "ALD", 2) GS(AldAtc_getHasOpinion, 3)
GR(FoodInteractionCommentCouple_getFoodInteraction, "FOOD", 2) GS(FoodInteractionCommentCouple_getComment, 3)
GR(ContraIndicationProductCouple_getContraIndication, "CI", 2) GI(ContraIndicationProductCouple_getType, 3)
GR(ContraIndicationEPPCouple_getContraIndication, "CI", 2) GR(ContraIndicationEPPCouple_getProduct, "PRODUCT", 1)
GI(ContraIndicationEPPCouple_getType, 3)
GR(ContraIndicationCim10Couple_getContraIndication, "CI", 2) GR(ContraIndicationCim10Couple_getProduct, "PRODUCT", 1)
GR(ContraIndicationCim10Couple_getCim10, "CIM10", 4) GI(ContraIndicationCim10Couple_getType, 3)
GR(PrecautionEPPCouple_getPrecaution, "PREC", 2) GR(PrecautionEPPCouple_getProduct, "PRODUCT", 1)
GR(PrecautionCim10Couple_getPrecaution, "PREC", 2) GR(PrecautionCim10Couple_getProduct, "PRODUCT", 1)
GR(PrecautionCim10Couple_getCim10, "CIM10", 3)

/* couples built by the services: a[] holds records, it[] the lists */
GO(InteractionCouple_getProductA, 0) GO(InteractionCouple_getProductB, 1)
GO(InteractionCoupleCommonNameGroup_getCommonNameGroupA, 0) GO(InteractionCoupleCommonNameGroup_getCommonNameGroupB, 1)
GS(InteractionCoupleCommonNameGroup_getRiskComment, 4)
GO(RedundantInteractionCouple_getProductA, 0) GO(RedundantInteractionCouple_getProductB, 1)
GO(RedundantInteractionCouple_getRedundantMolecule, 2)
GO(RedundantInteractionCommonNameGroupCouple_getCommonNameGroupA, 0)
GO(RedundantInteractionCommonNameGroupCouple_getCommonNameGroupB, 1)
GO(RedundantInteractionCommonNameGroupCouple_getRedundantMolecule, 2)
GO(CommonNameGroupMoleculeCouple_getCommonNameGroup, 0) GO(CommonNameGroupMoleculeCouple_getMolecule, 1)
GO(ProductMoleculeCouple_getProduct, 0) GO(ProductMoleculeCouple_getMolecule, 1)
GW(CommonNameGroupMoleculeCouples_getActivePrincipleMoleculeAlerts, 0)
GW(CommonNameGroupMoleculeCouples_getActiveExcipientMoleculeAlerts, 1)
GW(CommonNameGroupMoleculeCouples_getOthersExcipientMoleculeAlerts, 2)
GSELF(ProductIndicators_getProduct) GW(ProductIndicators_getIndicators, -1) GA(Indicator_getId, 0)
GW(ProductRouteListCouple_getRouteList, -1) GW(ProductAldAtcListCouple_getAldAtcList, -1)
GW(ItemCompositionsCouple_getCompositions, -1) GW(InteractionResult_getInteractionCoupleList, -1)
GW(InteractionCommonNameGroupResult_getInteractionCommonNameGroupCoupleList, -1)
GW(ProductContraIndicationEppList_getContraIndicationEPPCoupleList, -1)
GW(ProductPrecautionEppList_getPrecautionEppCouples, -1)
GW(CommonNameGroupPosologyUnitList_getPosologyUnits, -1) GW(PagedResultUnit_getResult, -1)

/* posology: alerts and messages carry their text in s[0]; NumberOfDoses: unit a[0], usual min/max v[0..1], max v[2] */
GW(PosologyAlerts_getAlerts, -1) GW(SimplePosologyAlert_getPosologyAlert, -1) GT(Message_getText, 0)
GW(NumberOfDoses_getAlerts, -1) GV(NumberOfDose_getValue, 0) GO(NumberOfDose_getUnit, 0)

static i32 dose(obj *o, double v)
{
	if (!o)
		return 0;
	obj *d = onew();
	d->a[0] = o->a[0], d->v[0] = v;
	return put(d);
}

i32 NumberOfDoses_getMaxAbsoluteNumberOfDose(i32 h) { O; return dose(o, o ? o->v[2] : 0); }
i32 NumberOfDoseRange_getMin(i32 h) { O; return dose(o, o ? o->v[0] : 0); }
i32 NumberOfDoseRange_getMax(i32 h) { O; return dose(o, o ? o->v[1] : 0); }
GW(NumberOfDoses_getUsualNumberOfDoseRange, -1)

/* prescription analysis: a line holds the drug (id a[0], name s[0]) and its alerts (type, title, comment
   in s[0..2]); a summarized couple holds the drug and the seven summarized alert values in a[1..7] */
GW(PrescriptionAnalysis_getPrescriptionLineAnalysisList, -1) GW(PrescriptionLineAnalysis_getDrug, -1)
GW(PrescriptionLineAnalysis_getAlertList, -1) GA(SummarizedDrug_getId, 0) GT(SummarizedDrug_getName, 0)
GT(Alert_getType, 0) GT(Alert_getTitle, 1) GT(Alert_getComment, 2)
GW(DrugSummarizedAlertCouple_getSummarizedDrug, -1) GW(DrugSummarizedAlertCouple_getSummarizedAlert, -1)
GA(SummarizedAlert_getAllergiesAlert, 1) GA(SummarizedAlert_getContraIndicationsAlert, 2)
GA(SummarizedAlert_getInteractionsAlert, 3) GA(SummarizedAlert_getPhysicoChemicalAlert, 4)
GA(SummarizedAlert_getPosologyAlert, 5) GA(SummarizedAlert_getPrecautionsAlert, 6)
GA(SummarizedAlert_getRedundantInteractionsAlert, 7)
GA(PrescriptionCostAnalysis_getEvaluatedPrescriptionLineCount, 0) GA(PrescriptionCostAnalysis_getIgnoredPrescriptionLineCount, 1)
float PrescriptionCostAnalysis_getMaxPrice(i32 h) { O; return o ? o->v[0] : 0; }
float PrescriptionCostAnalysis_getMinPrice(i32 h) { O; return o ? o->v[1] : 0; }
