/* A stand-in for bcb32.dll, the second drug engine that CyroVia declares in BCB32.vb, used because
 * that engine cannot be had here. Built as libbcb32.so (Mono loads it for DllImport("bcb32.dll")).
 * It holds only the exports the program calls, plus SetString_Bcb/GetString_Bcb/GetLenString_Bcb,
 * through which the program's clipboard stand-in (stubs/Clipboard) hands text to and from it.
 * It answers from bcb32.dat, read from the folder of this library. Like the engine, it leaves each
 * result as text in that "clipboard": records separated by CR LF (LF alone where the caller splits on
 * LF), fields by '@', never a line break at the end. The checks read their input from it first. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdarg.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define NF 20
typedef struct { int n; char *f[NF]; } Rec;
static Rec *db;
static int nrec = -1;
static char *clip;                 /* what the program reads with Clipboard.GetText */
static char *out;                  /* the result being built */
static size_t olen, ocap;
static int hosp = 1;               /* ActiveHospitaliers_Bcb */

#define EACH(r, t) for (Rec *r = db; r < db + nrec; r++) if (r->f[0][0] == (t) && !r->f[0][1])

static const char *F(const Rec *r, int i) { return r && i < r->n ? r->f[i] : ""; }

static void load(void)
{
    if (nrec >= 0) return;
    nrec = 0;
    char path[4096] = "bcb32.dat", line[2048];
    Dl_info di;
    if (dladdr((void *)load, &di) && di.dli_fname && strrchr(di.dli_fname, '/'))
        snprintf(path, sizeof path, "%.*sbcb32.dat", (int)(strrchr(di.dli_fname, '/') - di.dli_fname + 1), di.dli_fname);
    FILE *fp = fopen(path, "r");
    if (!fp) return;
    while (fgets(line, sizeof line, fp)) {
        line[strcspn(line, "\r\n")] = 0;
        if (!line[0] || line[0] == '#') continue;
        db = realloc(db, (nrec + 1) * sizeof *db);
        Rec *r = &db[nrec++];
        r->n = 0;
        for (char *s = strdup(line); s && r->n < NF; r->f[r->n++] = s, s = strchr(s, '|'), s = s ? (*s = 0, s + 1) : s);
    }
    fclose(fp);
}

static Rec *find(char t, int i, const char *v)
{
    load();
    if (v) EACH(r, t) if (!strcmp(F(r, i), v)) return r;
    return NULL;
}
static Rec *prod(const char *cip) { Rec *p = find('P', 1, cip); return p ? p : find('P', 2, cip); }
static int flag(const Rec *p, char c) { return p && strchr(F(p, 10), c) != NULL; }
static const char *sname(const char *id) { return F(find('S', 1, id), 2); }
static int pre(const char *s, const char *p) { return p && !strncasecmp(s, p, strlen(p)); }

static void put(const char *fmt, ...)
{
    va_list a;
    va_start(a, fmt);
    int n = vsnprintf(NULL, 0, fmt, a);
    va_end(a);
    if (olen + n + 1 > ocap) out = realloc(out, ocap = (olen + n + 1) * 2);
    va_start(a, fmt);
    vsnprintf(out + olen, n + 1, fmt, a);
    va_end(a);
    olen += n;
}
static void sep(const char *s) { if (olen) put("%s", s); }
/* Hands the built text over as the clipboard content and returns ret. */
static int give(int ret)
{
    free(clip);
    clip = strndup(out ? out : "", olen);
    olen = 0;
    return ret;
}

/* ---- the clipboard channel ---- */
int SetString_Bcb(const char *s) { free(clip); clip = strdup(s ? s : ""); return 0; }
int GetLenString_Bcb(void) { return clip ? (int)strlen(clip) : 0; }
int GetString_Bcb(char *buf) { if (buf) strcpy(buf, clip ? clip : ""); return GetLenString_Bcb(); }

/* Splits the clipboard input into lines (CR LF or LF), empty lines kept. Returns a copy to free. */
static char *inlines(char **l, int max, int *n)
{
    char *s = strdup(clip ? clip : ""), *p = s;
    for (*n = 0; p && *n < max; ) {
        l[(*n)++] = p;
        if ((p = strchr(p, '\n'))) *p++ = 0;
        size_t k = strlen(l[*n - 1]);
        if (k && l[*n - 1][k - 1] == '\r') l[*n - 1][k - 1] = 0;
    }
    return s;
}
/* Splits a line on '@' in place, skipping empty pieces. */
static int toks(char *s, char **t, int max)
{
    int n = 0;
    for (char *p = strtok(s, "@"); p && n < max; p = strtok(NULL, "@")) t[n++] = p;
    return n;
}

/* ---- session ---- */
int Connection_Bcb(const char *path, int mode, int type) { load(); return nrec > 0 ? 0 : -1; }
int ActiveCIP13_Bcb(int v) { return 0; }
int ActiveHospitaliers_Bcb(int v) { hosp = v; return 0; }
int Version_Bcb(int64_t *v)
{
    Rec *r = find('V', 0, "V");
    if (!r) return give(-1);
    if (v) *v = atoll(F(r, 3));
    put("%s@%s", F(r, 1), F(r, 2));
    return give(0);
}

/* ---- searches and lists ---- */
int RechercheProduitParPas_Bcb(const char *s, const char *var, int spec, const char *posit, int nb)
{
    int n = 0;
    load();
    EACH(p, 'P') if ((nb <= 0 || n < nb) && pre(F(p, 3), s) && !((spec & 256) && flag(p, 'S')) && (hosp || !flag(p, 'H'))) {
        sep("\r\n");
        put("%s@%s@%s", F(p, 1), F(p, 3), F(p, 5));
        n++;
    }
    return give(n);
}

/* Products in common name: one row per distinct "actives dosage form", id = its first product. */
int RechercheMedDCParPas_Bcb(const char *s, const char *v, const char *v2, int nb)
{
    char seen[8192] = "|", dc[512];
    int n = 0;
    load();
    EACH(p, 'P') {
        size_t k = 0;
        dc[0] = 0;
        EACH(a, 'A') if (!strcmp(F(a, 1), F(p, 1)) && k < 300) k += snprintf(dc + k, sizeof dc - k, "%s%s", k ? " + " : "", sname(F(a, 2)));
        snprintf(dc + k, sizeof dc - k, " %s %s", F(p, 7), F(p, 5));
        char key[520];
        snprintf(key, sizeof key, "|%s|", dc);
        if (k && pre(dc, s) && !strstr(seen, key) && (nb <= 0 || n < nb) && strlen(seen) + strlen(key) < sizeof seen) {
            strcat(seen, key + 1);
            sep("\r\n");
            put("%s@%s", F(p, 1), dc);
            n++;
        }
    }
    return give(n);
}

static int active_of(const char *cip, const char *sid)
{
    EACH(a, 'A') if (!strcmp(F(a, 1), cip) && !strcmp(F(a, 2), sid)) return 1;
    return 0;
}

int RecherchePAParPas_Bcb(const char *s, const char *v, const char *v2, int nb)
{
    int n = 0;
    load();
    EACH(r, 'S') {
        int act = 0;
        EACH(a, 'A') act |= !strcmp(F(a, 2), F(r, 1));
        if (act && pre(F(r, 2), s) && (nb <= 0 || n < nb)) { sep("\r\n"); put("%s@%s", F(r, 1), F(r, 2)); n++; }
    }
    return give(n);
}

int PAProduits_Bcb(int id, const char *v)
{
    char sid[16];
    int n = 0;
    load();
    snprintf(sid, sizeof sid, "%d", id);
    EACH(p, 'P') if (active_of(F(p, 1), sid) && (hosp || !flag(p, 'H'))) { sep("\r\n"); put("%s@%s", F(p, 1), F(p, 3)); n++; }
    return give(n);
}

int RechercheIndicationProduits_Bcb(const char *id, int kind, const char *v)
{
    int n = 0;
    load();
    EACH(l, 'L') if (id && !strcmp(F(l, 2), id)) { sep("\r\n"); put("%s@%s@%s", id, F(l, 1), F(prod(F(l, 1)), 3)); n++; }
    return give(n);
}

int Economique_Bcb(const char *cip, const char *v)
{
    Rec *p = prod(cip);
    if (!p) return give(-1);
    put("%s@%s@%s@%s@%s", F(p, 1), F(p, 9), F(p, 2), F(p, 8), F(p, 6));
    return give(atoi(F(p, 8)) > 0);
}

int NombreUCDParCIP_Bcb(const char *cip, const char *v)
{
    Rec *p = prod(cip);
    if (!p) return give(-1);
    put("%s@%s", F(p, 6), F(p, 1));
    return give(0);
}

/* These two leave the clipboard untouched. */
int ProduitGenerique_Bcb(const char *cip) { Rec *p = prod(cip); return p ? flag(p, 'G') : -1; }
int ProduitReferent_Bcb(const char *cip) { Rec *p = prod(cip); return p ? flag(p, 'R') : -1; }

/* ---- classification trees (ATC: 'K' records, the engine's own classes: 'B') ---- */
static const char *parent(char t, const char *code)
{
    const char *best = "";
    EACH(r, t) {
        size_t k = strlen(F(r, 1));
        if (k < strlen(code) && k > strlen(best) && !strncmp(F(r, 1), code, k)) best = F(r, 1);
    }
    return best;
}
static int children(char t, const char *code)
{
    int n = 0;
    load();
    EACH(r, t) if (!strcmp(parent(t, F(r, 1)), code ? code : "")) { sep("\r\n"); put("%s@%s@%s", F(r, 1), code ? code : "", F(r, 2)); n++; }
    return give(n);
}
static int label(char t, const char *code)
{
    Rec *r = find(t, 1, code);
    if (!r) return give(-1);
    put("%s", F(r, 2));
    return give(0);
}
static int prodclass(char t, int field, const char *cip)
{
    Rec *p = prod(cip), *r = p ? find(t, 1, F(p, field)) : NULL;
    if (!r) return give(-1);
    put("%s@%s@%s", F(r, 1), parent(t, F(r, 1)), F(r, 2));
    return give(1);
}

int RechercheClasseATC_Bcb(const char *code, const char *v, int qui) { return children('K', code); }
int LibelleClasseATC_Bcb(const char *code, const char *v) { return label('K', code); }
int LibelleClasse_Bcb(const char *code, const char *v) { return label('B', code); }
int ProduitClasseATC_Bcb(const char *cip, const char *v) { return prodclass('K', 13, cip); }
int ProduitClasse_Bcb(const char *cip, const char *v) { return prodclass('B', 14, cip); }

int RechercheClasseATCLexico_Bcb(const char *s, const char *v, const char *atc)
{
    int n = 0;
    load();
    EACH(r, 'K') if (s && strcasestr(F(r, 2), s)) { sep("\r\n"); put("%s@%s@%s", F(r, 1), parent('K', F(r, 1)), F(r, 2)); n++; }
    return give(n);
}

/* Products whose ATC code lies under the class. */
int ClasseATCProduits_Bcb(const char *atc, const char *v)
{
    int n = 0;
    load();
    EACH(p, 'P') if (atc && *atc && pre(F(p, 13), atc) && (hosp || !flag(p, 'H'))) {
        sep("\r\n");
        put("%s@%s@%s@%s@%s@%s", F(p, 13), F(find('K', 1, F(p, 13)), 2), F(p, 2), F(p, 5), F(p, 1), F(p, 3));
        n++;
    }
    return give(n);
}

/* qui 0: the child classes; qui 1: the products of the class and its subclasses. */
int RechercheClasse_Bcb(const char *code, const char *v, int qui)
{
    int n = 0;
    if (!qui) return children('B', code);
    load();
    EACH(p, 'P') if (code && *code && pre(F(p, 14), code) && (hosp || !flag(p, 'H'))) { sep("\r\n"); put("%s@%s@%s", F(p, 14), F(p, 1), F(p, 3)); n++; }
    return give(n);
}

/* ---- dictionaries ---- */
static int dico(const char *s, int bycode, int nb, int kindfirst)
{
    int n = 0;
    load();
    EACH(d, 'D') if ((nb <= 0 || n < nb) && (bycode ? *F(d, 3) && pre(F(d, 3), s) : pre(F(d, 4), s) && (kindfirst || *F(d, 3)))) {
        sep("\r\n");
        put("%s@%s@%s", F(d, 1), kindfirst ? F(d, 2) : F(d, 3), F(d, 4));
        n++;
    }
    return give(n);
}
int RechercheCIM10ParPas_Bcb(const char *s, const char *v, const char *v2, int nb) { return dico(s, 0, nb, 0); }
int RechercheCIM10_Bcb(const char *code, const char *v) { return dico(code, 1, 0, 0); }
int RechercheDicoPathoParPas_Bcb(const char *s, const char *v, const char *v2, int nb) { return dico(s, 0, nb, 1); }

/* ---- product information ---- */
int CIP_CIP13_Bcb(const char *cip, const char *v) { Rec *p = find('P', 2, cip); if (!p) return give(-1); put("%s", F(p, 1)); return give(0); }
int CIP13_CIP_Bcb(const char *cip, const char *v) { Rec *p = find('P', 1, cip); if (!p) return give(-1); put("%s", F(p, 2)); return give(0); }

int ProduitDCI_Bcb(const char *cip, const char *v)
{
    Rec *p = prod(cip);
    if (!p) return give(-1);
    put("%s@", F(p, 1));
    int k = 0;
    EACH(a, 'A') if (!strcmp(F(a, 1), F(p, 1))) put("%s%s", k++ ? " + " : "", sname(F(a, 2)));
    put("@");
    k = 0;
    EACH(a, 'A') if (!strcmp(F(a, 1), F(p, 1))) put("%s%s", k++ ? "-" : "", F(a, 2));
    put("@%s@%s", F(p, 7), F(p, 5));
    return give(0);
}

int InformationProduit_Bcb(const char *cip, const char *v)
{
    Rec *p = prod(cip);
    if (!p) return give(-1);
    put("%s@%s@%s@%s@%s@%s@%s@%s", F(p, 1), F(p, 2), F(p, 3), F(p, 5), F(p, 7), F(p, 6), F(p, 13), F(p, 4));
    return give(1);
}

/* First line: the product; then one line "0@id@dosage@name" per active substance. */
int ProduitPA_Bcb(const char *cip, const char *v, const char *v2, const char *v3)
{
    Rec *p = prod(cip);
    if (!p) return give(-1);
    put("%s@%s", F(p, 1), F(p, 3));
    EACH(a, 'A') if (!strcmp(F(a, 1), F(p, 1))) put("\r\n0@%s@%s@%s", F(a, 2), F(a, 3), sname(F(a, 2)));
    return give(1);
}

int ProduitExcipient_Bcb(const char *cip, const char *v)
{
    Rec *p = prod(cip);
    int n = 0;
    EACH(e, 'E') if (p && !strcmp(F(e, 1), F(p, 1))) { sep("\r\n"); put("%s@%s@%s", F(e, 3), F(e, 2), sname(F(e, 2))); n++; }
    return give(n ? n : -1);
}

static int text(const char *cip, const char *kind, int qui)
{
    char key[16];
    Rec *p = prod(cip);
    snprintf(key, sizeof key, "%s%d", kind, qui);
    EACH(t, 'T') if (p && !strcmp(F(t, 1), F(p, 1)) && !strcmp(F(t, 2), key)) { put("%s", F(t, 3)); return give(0); }
    return give(p ? 0 : -1);
}
int ProduitTexteAMM_Bcb(const char *cip, const char *v, int qui) { return text(cip, "AMM", qui); }
int ProduitTexteAMMPlus_Bcb(const char *cip, const char *v, int qui) { return text(cip, "PLUS", qui); }

/* Indications, one line "cip@id@label" each, separated by LF (the caller splits on LF). */
int ProduitAMM_Bcb(const char *cip, const char *v, int qui)
{
    Rec *p = prod(cip);
    int n = 0;
    EACH(l, 'L') if (p && !strcmp(F(l, 1), F(p, 1))) { sep("\n"); put("%s@%s@%s", F(p, 1), F(l, 2), F(find('D', 2, F(l, 2)), 4)); n++; }
    return give(p ? n : -1);
}

int ProduitVoies_Bcb(const char *cip, const char *v)
{
    Rec *p = prod(cip);
    if (!p) return give(-1);
    put("%s@%s", F(p, 1), F(p, 15));
    return give(1);
}

/* "label@form@units per box and unit@dosage" */
static int ident(const char *cip)
{
    Rec *p = prod(cip);
    if (!p) return give(-1);
    put("%s@%s@%s %s@%s", F(p, 3), F(p, 5), F(p, 6), F(find('U', 1, F(p, 16)), 2), F(p, 7));
    return give(0);
}
int IdentifiantProduit_Bcb(const char *cip, const char *v) { return ident(cip); }
int IdentifiantProduit2_Bcb(const char *cip, const char *v) { return ident(cip); }

int ProduitSupprime_Bcb(const char *cip, const char *v) { Rec *p = prod(cip); return p ? flag(p, 'S') : -1; }
int ProduitDopant_Bcb(const char *cip) { Rec *p = prod(cip); return p ? flag(p, 'D') : -1; }
int IsStupefiant_Bcb(const char *cip) { Rec *p = prod(cip); return p ? flag(p, 'N') : -1; }

int GetPictogramme_Bcb(const char *cip, const char *v)
{
    Rec *p = prod(cip);
    if (!p) return give(-1);
    put("%s@%s", F(p, 11), F(p, 1));
    return give(atoi(F(p, 11)) > 0);
}

/* "cip@label@cip7@" then the five restriction flags. */
int Statut2_Bcb(const char *cip, const char *v)
{
    Rec *p = prod(cip);
    if (!p) return give(-1);
    put("%s@%s@%s", F(p, 1), F(p, 3), F(p, 2));
    for (const char *c = F(p, 12); *c; c++) put("@%c", *c);
    return give(1);
}

int ProduitSmrAsmr_Bcb(const char *cip, const char *a, const char *b, const char *c, const char *d, const char *e)
{
    Rec *p = prod(cip);
    int n = 0;
    EACH(r, 'R') if (p && !strcmp(F(r, 1), F(p, 1))) { sep("\r\n"); put("%s@%s@%s@%s", F(r, 2), F(r, 3), F(r, 4), F(r, 5)); n++; }
    return give(p ? n : -1);
}

int ExisteFicheTransparence_Bcb(const char *cip) { Rec *p = prod(cip); return p ? find('F', 1, F(p, 1)) != NULL : -1; }

int FicheTransparence_Bcb(const char *cip, const char *v)
{
    Rec *p = prod(cip), *f = p ? find('F', 1, F(p, 1)) : NULL;
    if (!f) return give(p ? 0 : -1);
    put("%s@%s@%s@%s@%s", F(f, 2), F(f, 1), F(f, 3), F(f, 5), F(f, 4));
    return give(1);
}

/* ---- HTML files: the path may come with Windows separators; the clipboard is left as it is ---- */
static FILE *html(const char *path, const char *title)
{
    char p[4096];
    snprintf(p, sizeof p, "%s", path ? path : "");
    for (char *c = p; *c; c++) if (*c == '\\') *c = '/';
    FILE *fp = *p ? fopen(p, "w") : NULL;
    if (fp) fprintf(fp, "<html><head><meta charset=\"utf-8\"><title>%s</title></head><body>\n<h3>%s</h3>\n", title, title);
    return fp;
}
static int endhtml(FILE *fp, int n)
{
    if (!fp) return -1;
    if (!n) fputs("<p>Aucune alerte.</p>\n", fp);
    fputs("</body></html>\n", fp);
    fclose(fp);
    return n;
}

int GenererLien_Bcb(const char *code, const char *path)
{
    Rec *f = find('F', 2, code);
    FILE *fp = f ? html(path, F(f, 5)) : NULL;
    if (!fp) return -1;
    fprintf(fp, "<p>%s</p>\n<p>Avis du %s - %s</p>\n", F(f, 6), F(f, 3), F(prod(F(f, 1)), 3));
    return endhtml(fp, 1) > 0 ? 0 : -1;
}

int ProduitSmrAsmrHtml_Bcb(const char *cip, const char *path, const char *css)
{
    Rec *p = prod(cip);
    FILE *fp = p ? html(path, F(p, 3)) : NULL;
    int n = 0;
    if (!fp) return -1;
    EACH(r, 'R') if (!strcmp(F(r, 1), F(p, 1))) { fprintf(fp, "<p><b>%s %s</b> (%s) : %s</p>\n", F(r, 2), F(r, 3), F(r, 4), F(r, 5)); n++; }
    if (!n) fputs("<p>Aucun avis.</p>\n", fp);
    endhtml(fp, 1);
    return n;
}

int MonographieHtml_Bcb(const char *cip, const char *path, const char *css)
{
    Rec *p = prod(cip);
    FILE *fp = p ? html(path, F(p, 3)) : NULL;
    if (!fp) return -1;
    fprintf(fp, "<p>%s - %s<br>CIP %s (%s)<br>%s, boîte de %s</p>\n<h4>Composition</h4><ul>\n", F(p, 4), F(p, 5), F(p, 1), F(p, 2), F(p, 7), F(p, 6));
    EACH(a, 'A') if (!strcmp(F(a, 1), F(p, 1))) fprintf(fp, "<li>%s %s</li>\n", sname(F(a, 2)), F(a, 3));
    EACH(e, 'E') if (!strcmp(F(e, 1), F(p, 1))) fprintf(fp, "<li>Excipient%s : %s</li>\n", *F(e, 3) == '0' ? " à effet notoire" : "", sname(F(e, 2)));
    fputs("</ul>\n", fp);
    static const char *const sec[][2] = { {"AMM1", "Indications"}, {"AMM2", "Contre-indications"}, {"PLUS2", "Posologie"} };
    for (int i = 0; i < 3; i++) EACH(t, 'T') if (!strcmp(F(t, 1), F(p, 1)) && !strcmp(F(t, 2), sec[i][0])) fprintf(fp, "<h4>%s</h4><p>%s</p>\n", sec[i][1], F(t, 3));
    fprintf(fp, "<h4>Voie</h4><p>%s</p>\n", F(p, 15));
    if (atoi(F(p, 8)) > 0) fprintf(fp, "<h4>Prix</h4><p>%d,%02d &euro; - remboursement %s</p>\n", atoi(F(p, 8)) / 100, atoi(F(p, 8)) % 100, F(p, 9));
    endhtml(fp, 1);
    return 0;
}

/* ---- checks. Each product list comes as "cip@cip..." (a leading '@' is allowed) ---- */
#define MAXP 64
static int cips(char *line, Rec **p)
{
    char *t[MAXP];
    int n = toks(line, t, MAXP), k = 0;
    for (int i = 0; i < n; i++) if ((p[k] = prod(t[i]))) k++;
    return k;
}

/* Interactions: "level@ids@productA@productB@(substances)@level label@risk@conduct" */
static int interactions(FILE *fp)
{
    char *l[8], *s;
    Rec *p[MAXP];
    int nl, n = 0;
    s = inlines(l, 8, &nl);
    int np = cips(l[0], p);
    for (int i = 0; i < np; i++) for (int j = i + 1; j < np; j++)
        EACH(a, 'A') if (!strcmp(F(a, 1), F(p[i], 1))) EACH(b, 'A') if (!strcmp(F(b, 1), F(p[j], 1))) EACH(r, 'I') {
            if (!((!strcmp(F(r, 1), F(a, 2)) && !strcmp(F(r, 2), F(b, 2))) || (!strcmp(F(r, 2), F(a, 2)) && !strcmp(F(r, 1), F(b, 2))))) continue;
            if (fp) fprintf(fp, "<p><b>%s</b> et <b>%s</b> (%s - %s)<br>%s : %s<br>%s</p>\n", F(p[i], 3), F(p[j], 3), sname(F(a, 2)), sname(F(b, 2)), F(r, 4), F(r, 5), F(r, 6));
            else { sep("\r\n"); put("%s@%s-%s@%s@%s@(%s - %s)@%s :@%s. %s", F(r, 3), F(a, 2), F(b, 2), F(p[i], 3), F(p[j], 3), sname(F(a, 2)), sname(F(b, 2)), F(r, 4), F(r, 5), F(r, 6)); }
            n++;
        }
    free(s);
    return n;
}
int Interactions2_Bcb(const char *a, const char *b, const char *c, const char *d, int age, int poids, int gross, const char *allait, const char *sexe)
{
    return give(interactions(NULL));
}
int Interactions2Html_Bcb(const char *cip, const char *patho, const char *q, const char *age, int poids, int gross, int allait, const char *sexe, const char *path, const char *css)
{
    FILE *fp = html(path, "Interactions");
    return fp ? endhtml(fp, interactions(fp)) : -1;
}

/* Redundancy (same active substance in two products) or physico-chemical incompatibility. */
static int pairs(FILE *fp, int ipc)
{
    char *l[2], *s;
    Rec *p[MAXP];
    int nl, n = 0;
    s = inlines(l, 1, &nl);
    int np = cips(l[0], p);
    for (int i = 0; i < np; i++) for (int j = i + 1; j < np; j++)
        EACH(a, 'A') if (!strcmp(F(a, 1), F(p[i], 1))) EACH(b, 'A') if (!strcmp(F(b, 1), F(p[j], 1))) {
            Rec *y = NULL;
            if (ipc) {
                EACH(r, 'Y') if ((!strcmp(F(r, 1), F(a, 2)) && !strcmp(F(r, 2), F(b, 2))) || (!strcmp(F(r, 2), F(a, 2)) && !strcmp(F(r, 1), F(b, 2)))) y = r;
                if (!y) continue;
            } else if (strcmp(F(a, 2), F(b, 2))) continue;
            const char *what = ipc ? "Incompatibilité physico-chimique" : "Redondance", *txt = ipc ? F(y, 3) : "la même substance active est présente dans les deux produits";
            if (fp) fprintf(fp, "<p><b>%s</b> et <b>%s</b> (%s%s%s)<br>%s : %s</p>\n", F(p[i], 3), F(p[j], 3), sname(F(a, 2)), ipc ? " - " : "", ipc ? sname(F(b, 2)) : "", what, txt);
            else { sep("\r\n"); put("%d@%s@%s@%s@(%s%s%s)@%s :@%s", ipc ? 2 : 1, F(a, 2), F(p[i], 3), F(p[j], 3), sname(F(a, 2)), ipc ? " - " : "", ipc ? sname(F(b, 2)) : "", what, txt); }
            n++;
        }
    free(s);
    return n;
}
int Surdosage_Bcb(const char *c, const char *r) { return give(pairs(NULL, 0)); }
int IPCControle_Bcb(const char *c, const char *r) { return give(pairs(NULL, 1)); }
int SurdosageHtml_Bcb(const char *c, const char *path, const char *css) { FILE *fp = html(path, "Redondances"); return fp ? endhtml(fp, pairs(fp, 0)) : -1; }
int IPCControleHtml_Bcb(const char *c, const char *path, const char *css) { FILE *fp = html(path, "Incompatibilités physico-chimiques"); return fp ? endhtml(fp, pairs(fp, 1)) : -1; }

/* Contraindications and precautions. Clipboard: pathologies, their types, their indexes, products,
 * hepatic/renal data ("2@B" or "2@C" hepatic, "1@a-b" creatinine clearance). what: 0 all,
 * 'C' levels below 3, 'G' pregnancy and nursing, 'P' precautions. Rows:
 * "level@condition@cip13@product@condition label@text". */
static int contra(FILE *fp, int age, int gross, int allait, int what)
{
    char *l[8], *s, *pt[MAXP], *rb[16];
    Rec *p[MAXP];
    int nl, n = 0, hep = 0, clr = 0;
    s = inlines(l, 8, &nl);
    int npt = toks(l[0], pt, MAXP), np = nl > 3 ? cips(l[3], p) : 0, nrb = nl > 4 ? toks(l[4], rb, 16) : 0;
    for (int i = 0; i + 1 < nrb; i++) {
        if (!strcmp(rb[i], "2") && (*rb[i + 1] == 'B' || *rb[i + 1] == 'C')) hep = 1;
        if (!strcmp(rb[i], "1") && strchr(rb[i + 1], '-')) clr = atoi(rb[i + 1]);
    }
    for (int i = 0; i < np; i++) EACH(x, 'X') {
        const char *c = F(x, 3);
        int lv = atoi(F(x, 2)), hit = 0;
        if (strcmp(F(x, 1), F(p[i], 1))) continue;
        if (!strcmp(c, "GROSSESSE")) hit = gross > 0;
        else if (!strcmp(c, "ALLAITEMENT")) hit = allait > 0;
        else if (!strcmp(c, "HEPATIQUE")) hit = hep;
        else if (!strncmp(c, "AGE<", 4)) hit = age > 0 && age < atoi(c + 4);
        else if (!strncmp(c, "CLAIRANCE<", 10)) hit = clr > 0 && clr < atoi(c + 10);
        else for (int k = 0; k < npt; k++) {
            Rec *d = find('D', 3, pt[k]);
            hit |= !strcmp(pt[k], c) || (d && !strcmp(F(d, 2), c)) || (strlen(pt[k]) > 1 && !strcmp(pt[k] + 1, c));
        }
        if (!hit || (what == 'C' && lv >= 3) || (what == 'G' && lv != 9 && lv != 39) || (what == 'P' && lv != 3 && lv != 30)) continue;
        if (fp) fprintf(fp, "<p><b>%s</b> : %s (%s)</p>\n", F(p[i], 3), F(x, 5), F(x, 4));
        else { sep("\r\n"); put("%d@%s@%s@%s@%s@%s", lv, c, F(p[i], 1), F(p[i], 3), F(x, 4), F(x, 5)); }
        n++;
    }
    free(s);
    return n;
}
int ContreIndicationsProfil3_Bcb(const char *a, const char *b, const char *c, const char *d, const char *e, const char *r, int age, int poids, int gross, int allait, const char *sexe)
{
    return give(contra(NULL, age, gross, allait, 0));
}
int ContreIndicationsProfil3Html_Bcb(const char *a, const char *b, const char *c, const char *d, const char *e, int age, int poids, int gross, int allait, const char *sexe, const char *path, const char *css, const char *type)
{
    int what = type && !strcmp(type, "GROSSESSE") ? 'G' : type && !strcmp(type, "PE") ? 'P' : 'C';
    FILE *fp = html(path, what == 'G' ? "Grossesse - allaitement" : what == 'P' ? "Précautions d'emploi" : "Contre-indications");
    return fp ? endhtml(fp, contra(fp, age, gross, allait, what)) : -1;
}

/* Allergies. Clipboard: lines of allergen ids (substances, or products standing for their
 * substances), the last line the products. Rows: "0@cip13@product@id@allergen". */
static int allergies(FILE *fp)
{
    char *l[8], *s, *al[MAXP];
    Rec *p[MAXP];
    int nl, n = 0, na = 0;
    s = inlines(l, 8, &nl);
    int np = cips(l[nl - 1], p);
    for (int i = 0; i < nl - 1; i++) na += toks(l[i], al + na, MAXP - na);
    for (int i = 0; i < np; i++) for (int k = 0; k < na; k++) {
        Rec *ap = find('P', 1, al[k]);
        for (Rec *c = db; c < db + nrec; c++) {
            if (!((c->f[0][0] == 'A' || c->f[0][0] == 'E') && !c->f[0][1] && !strcmp(F(c, 1), F(p[i], 1)))) continue;
            if (ap ? !active_of(F(ap, 1), F(c, 2)) : strcmp(al[k], F(c, 2))) continue;
            if (fp) fprintf(fp, "<p><b>%s</b> : allergie à %s</p>\n", F(p[i], 3), sname(F(c, 2)));
            else { sep("\r\n"); put("0@%s@%s@%s@%s", F(p[i], 1), F(p[i], 3), F(c, 2), sname(F(c, 2))); }
            n++;
        }
    }
    free(s);
    return n;
}
int ControleAllergies_Bcb(const char *a, const char *e, const char *c, const char *r) { return give(allergies(NULL)); }
int ControleAllergiesHtml_Bcb(const char *a, const char *e, const char *een, const char *c, const char *path, const char *css)
{
    FILE *fp = html(path, "Allergies");
    return fp ? endhtml(fp, allergies(fp)) : -1;
}

/* ---- units and posology ---- */
int UnitesPrisesProduit_Bcb(const char *cip, const char *c1, const char *c2)
{
    Rec *p = prod(cip);
    if (!p) return give(-1);
    put("%s@%s", F(p, 16), F(p, 17));
    return give(0);
}

int LibelleUnitePrise_Bcb(int code, const char *v)
{
    char id[24];
    snprintf(id, sizeof id, "%d", code);
    return label('U', id);
}

int PosoUnitesPrise_Bcb(const char *v)
{
    int n = 0;
    load();
    EACH(u, 'U') { sep("\n"); put("%s@%s", F(u, 1), F(u, 2)); n++; }
    return give(n);
}

/* 0: no reference posology for this terrain, 1: within limits, 2: out of limits.
 * Clipboard: "duration message@quantity message". */
int CheckPosologie2_Bcb(const char *cip, float qte, int up, int pendant, int codeduree, const char *terrain, const char *sexe, int age, int poids, int taille, const char *m1, const char *m2)
{
    Rec *p = prod(cip), *q = NULL, *qu = NULL;
    if (!p) return give(-1);
    EACH(r, 'Q') if (!strcmp(F(r, 1), F(p, 1)) && terrain && !strcmp(F(r, 2), terrain)) {
        q = q ? q : r;
        if (atoi(F(r, 3)) == up) qu = r;
    }
    if (!q) { put("@"); return give(0); }
    double days = codeduree == 50 ? pendant * 7.0 : codeduree == 70 ? pendant * 30.0 : codeduree == 100 ? pendant * 365.0 :
                  codeduree == 20 ? pendant / 24.0 : codeduree == 10 ? pendant / 1440.0 : pendant;
    int bad = 0;
    if (days > atof(F(q, 5))) { put("Durée de traitement supérieure à la durée maximale de %s jours", F(q, 5)); bad = 1; }
    put("@");
    if (qu && qte > atof(F(qu, 4))) { put("Dose journalière supérieure à la dose maximale de %s %s par jour", F(qu, 4), F(find('U', 1, F(qu, 3)), 2)); bad = 1; }
    return give(bad ? 2 : 1);
}
