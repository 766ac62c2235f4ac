/* Stand-in for FISISV32.DLL, the SESAM-Vitale engine (a vendor library that
   drives the card readers through the reader manager and holds the coding
   referential), as 022's Fisisv32 module declares it: the functions that
   ZenveLio's jobs call.
   The readers are those the settings name: LECTEUR_CPS and LECTEUR_VITALE
   (the names stubs/CpsPkcs11 gives them; the callers pass tcsoin.ini's rescps
   and resvitale). With none named, reading the readers' configuration
   answers that the reader does not reply. The CPS card is stubs/CpsPkcs11's:
   the PKCS#12 file named by CARTE_CPS, read through its CarteCps class (the
   engine runs inside a Mono program and calls it through Mono's embedding
   functions); its code is the file's password. A call's results are the
   blocks FISISV_RecupStruct hands back, laid out as the callers read them:
   a block type of six digits, then each field after a "<#F>" separator and
   a last separator.
   The engine sets itself up when it is loaded, as its callers expect: a
   later start of the referential (SRT) or of the tariff modules (STS)
   answers that they are already in memory, the codes the callers take as
   a clean start. After FISISV_TermLIB every call but FISISV_InitLIB and the
   version answers that the library is not started. */
#include "win32.h"
#include <dlfcn.h>
#include <time.h>
#include <stdint.h>
#include <zlib.h>

/* Codes as 022's TrapSSVError reads them. */
#define SSV_LECTEUR_MUET   0x0400 /* the reader does not answer */
#define SRT_DEJA_CHARGE    0xD600 /* referential already in memory */
#define STS_DEJA_INITIALISE 0xD670 /* STS modules already started */
#define LIB_NON_INITIALISEE 0xF600 /* library not started, or ended */
#define LIB_DEJA_INITIALISEE 0xF388 /* library already started */
#define STRUCTURE_ABSENTE  (-4)  /* no such result block */
#define BUFFER_TROP_PETIT  (-2)  /* the caller's buffer is too small */
#define TAILLE_BLOC        (-3)  /* wrong block size */
#define ORDRE_INCORRECT    (-5)  /* calls in the wrong order */
#define CPS_ABSENTE        0xF001 /* no CPS in the reader */
#define CODE_FAUX          0xF003 /* wrong code */
#define DELAI_CODE         0xF031 /* no code typed on the reader */
#define RESSOURCE_INCONNUE 0xF101 /* no reader of that name */
#define VITALE_ABSENTE     0xF011 /* no Vitale card in the reader */
#define CODE_A_DONNER      0xFF21 /* the CPS's code is not known: ask it */
#define SITUATION_ABSENTE  0xF025 /* no such situation on the CPS */
#define DONNEES_INCOHERENTES 0xFB04 /* the invoices given do not hold together */
#define SRT_ABSENT         0xDF00 /* referential not loaded */
#define STS_ABSENT         0xD600 /* STS modules not started */

/* Version 4.00 in the callers' reading (major times 10000). */
#define VERSION 40000
/* The versions of its parts: the referential (SRT) and its software, the one
   tariff module (STS: its one-character identifier) and its tables. */
#define SRT_VERSION_LOGICIEL "04.00"
#define SRT_VERSION_REFERENTIEL "0400"
#define STS_MODULE "1"
#define STS_VERSION "0400"

static int lib_ok, srt_ok, sts_ok;

__attribute__((constructor)) static void charger(void) { lib_ok = srt_ok = sts_ok = 1; }

EXPORT int FISISV_VersionNumber(void) { return VERSION; }

EXPORT int FISISV_InitLIB(void)
{
    if (lib_ok) return LIB_DEJA_INITIALISEE;
    lib_ok = 1;
    return 0;
}

EXPORT int FISISV_TermLIB(void)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    lib_ok = srt_ok = sts_ok = 0;
    return 0;
}

EXPORT int FISISV_SRT_InitLIB(int convention)
{
    (void)convention;
    if (!lib_ok) return LIB_NON_INITIALISEE;
    if (srt_ok) return SRT_DEJA_CHARGE;
    srt_ok = 1;
    return 0;
}

EXPORT int FISISV_SRT_TermLIB(void)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    srt_ok = 0;
    return 0;
}

EXPORT int FISISV_STS_InitLIB(void)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    if (sts_ok) return STS_DEJA_INITIALISE;
    sts_ok = 1;
    return 0;
}

/* The result blocks of the last call that gives some. */
#define NB_BLOCS 256
static char *blocs[NB_BLOCS];
static int types_blocs[NB_BLOCS], nb_blocs;

static void sortie_vider(void)
{
    for (int i = 0; i < nb_blocs; i++) free(blocs[i]);
    nb_blocs = 0;
}

/* A block of the type given; its fields are the n texts that follow. */
static void sortie_bloc(int type, int n, const char **champs)
{
    size_t len = 7;
    for (int i = 0; i < n; i++) len += strlen(champs[i] ? champs[i] : "") + 4;
    if (nb_blocs == NB_BLOCS) return;
    char *b = malloc(len + 4);
    int k = sprintf(b, "%06d", type);
    for (int i = 0; i < n; i++) k += sprintf(b + k, "<#F>%s", champs[i] ? champs[i] : "");
    strcpy(b + k, "<#F>");
    types_blocs[nb_blocs] = type;
    blocs[nb_blocs++] = b;
}

EXPORT int FISISV_RecupStruct(int index, char *buf, int len)
{
    if (index < 0 || index >= nb_blocs) return STRUCTURE_ABSENTE;
    size_t n = strlen(blocs[index]);
    if (!buf || (size_t)len <= n) return BUFFER_TROP_PETIT;
    memcpy(buf, blocs[index], n + 1);
    vb_clean_after(buf, n, (size_t)len);
    return types_blocs[index];
}

/* The readers the settings name (one reader when both names are the same). */
static int lecteurs(const char **noms)
{
    int n = 0;
    const char *cps = getenv("LECTEUR_CPS"), *vit = getenv("LECTEUR_VITALE");
    if (cps && *cps) noms[n++] = cps;
    if (vit && *vit && !(n && !strcmp(vit, cps))) noms[n++] = vit;
    return n;
}

static int lecteur_nomme(const char *res, const char *env)
{
    const char *nom = getenv(env);
    return res && nom && *nom && !strcmp(res, nom);
}

/* The reader's clock: this machine's, moved by what FISISV_MajDateLecteur set. */
static time_t decalage_lecteur;

static void date_lecteur(char *d)
{
    time_t t = time(NULL) + decalage_lecteur;
    strftime(d, 13, "%Y%m%d%H%M", localtime(&t));
}

/* The configuration: block 60, the versions of the stand-in's SSV, GALSS and
   PSS; then one block 61 per reader: its maker, type (its name), serial
   number (its rank), system, its one software (name, version, date and hour
   of the reader, checksum): the SESAM-Vitale reader application, "EI96" in
   its name as the callers look for it. */
EXPORT int FISISV_LireConfiguration(void)
{
    const char *noms[2];
    if (!lib_ok) return LIB_NON_INITIALISEE;
    sortie_vider();
    int n = lecteurs(noms);
    if (!n) return SSV_LECTEUR_MUET;
    sortie_bloc(60, 3, (const char *[]){ "1400", "0400", "0400" });
    for (int i = 0; i < n; i++) {
        char serie[8], date[16];
        sprintf(serie, "%04d", i + 1);
        date_lecteur(date);
        sortie_bloc(61, 9, (const char *[]){ "PC/SC", noms[i], serie, "07", "1", "EI96 SESAM-Vitale", "0400", date, "0000" });
    }
    return 0;
}

/* stubs/CpsPkcs11's CarteCps.<methode>(a[, b]) in the program's domain: its
   text (to free), NULL when it gives none or cannot be reached. */
static char *carte_cps(const char *methode, int n, const char *a, const char *b)
{
    static void *(*charger)(const char *, int *), *(*image)(void *), *(*classe)(void *, const char *, const char *),
        *(*methode_de)(void *, const char *, int), *(*domaine)(void), *(*chaine)(void *, const char *),
        *(*invoquer)(void *, void *, void **, void **);
    static char *(*en_utf8)(void *);
    static void (*liberer)(void *);
    if (!charger) {
        *(void **)&image = dlsym(RTLD_DEFAULT, "mono_assembly_get_image");
        *(void **)&classe = dlsym(RTLD_DEFAULT, "mono_class_from_name");
        *(void **)&methode_de = dlsym(RTLD_DEFAULT, "mono_class_get_method_from_name");
        *(void **)&domaine = dlsym(RTLD_DEFAULT, "mono_domain_get");
        *(void **)&chaine = dlsym(RTLD_DEFAULT, "mono_string_new");
        *(void **)&invoquer = dlsym(RTLD_DEFAULT, "mono_runtime_invoke");
        *(void **)&en_utf8 = dlsym(RTLD_DEFAULT, "mono_string_to_utf8");
        *(void **)&liberer = dlsym(RTLD_DEFAULT, "mono_free");
        *(void **)&charger = dlsym(RTLD_DEFAULT, "mono_assembly_load_with_partial_name");
    }
    if (!charger || !image || !classe || !methode_de || !domaine || !chaine || !invoquer || !en_utf8 || !liberer) return NULL;
    int etat;
    void *assemblage = charger("CpsPkcs11", &etat), *k, *m, *exc = NULL;
    if (!assemblage || !(k = classe(image(assemblage), "CpsPkcs11", "CarteCps")) || !(m = methode_de(k, methode, n))) return NULL;
    void *args[2] = { chaine(domaine(), a), n > 1 ? chaine(domaine(), b) : NULL };
    void *r = invoquer(m, NULL, args, &exc);
    if (exc || !r) return NULL;
    char *u = en_utf8(r), *t = strdup(u);
    liberer(u);
    return t;
}

/* The card whose code was given right, and that code: the card stays open to
   a read with no code until it is removed or changed. */
static char carte_ouverte[WP_MAX], code_ouvert[64];

/* Reads the CPS in the reader resCPS with its code (an empty code reads the
   card opened before): block 1, the holder (type of card, type, number and
   key of the national identification, civility, name, given name,
   category); then one block 2 per situation, its number (a byte) first. */
EXPORT int FISISV_LireCartePS(const char *resCPS, const char *resVitale, const char *code)
{
    (void)resVitale;
    if (!lib_ok) return LIB_NON_INITIALISEE;
    sortie_vider();
    if (!lecteurs((const char *[2]){ 0 })) return SSV_LECTEUR_MUET;
    if (!lecteur_nomme(resCPS, "LECTEUR_CPS")) return RESSOURCE_INCONNUE;
    const char *f = getenv("CARTE_CPS");
    struct stat st;
    if (!f || !*f || stat(f, &st)) return CPS_ABSENTE;
    if (!code || !*code) {
        if (strcmp(carte_ouverte, f)) return DELAI_CODE;
        code = code_ouvert;
    }
    char *texte = carte_cps("Lire", 1, code, NULL);
    if (!texte) return CPS_ABSENTE;
    if (!*texte) {
        carte_ouverte[0] = 0;
        free(texte);
        return CODE_FAUX;
    }
    if (code != code_ouvert) snprintf(code_ouvert, sizeof code_ouvert, "%s", code);
    snprintf(carte_ouverte, sizeof carte_ouverte, "%s", f);
    char *ligne = strtok(texte, "\n"), *champs[24];
    for (int situation = 0; ligne; situation++, ligne = strtok(NULL, "\n")) {
        int n = 0;
        char numero[2] = { (char)situation, 0 };
        if (situation) champs[n++] = numero;
        for (char *p = ligne, *fin; n < 24; p = fin + 1) {
            champs[n++] = p;
            if (!(fin = strchr(p, situation ? ';' : '\t'))) break;
            *fin = 0;
        }
        sortie_bloc(situation ? 2 : 1, n, (const char **)champs);
    }
    free(texte);
    return 0;
}

/* The Vitale card: the text file CARTE_VITALE names. Each "[group]" line
   opens one of the card's groups, in the card's order (the insured, then
   each beneficiary followed by his rights); each "name = value" line below
   it gives a field of that group, by the name the callers' constants give
   it (022's structures_publiques_cartevitale, VITALE_* in lower case); a
   field not given is empty; "#" starts a comment. */
static const struct groupe_vitale { const char *nom; int type; const char *champs[18]; } groupes_vitale[] = {
    { "assure", 101, { "type_carte", "numero_serie", "date_fin_validite", "donnees_ruf1", "donnees_ruf2", "donnees_ruf",
                       "type_identification", "numero_immat", "cle_matricule", "code_regime", "caisse_gestionnaire",
                       "centre_gestionnaire", "code_gestion", "ruf_famille" } },
    { "beneficiaire", 104, { "nom_patro", "nom_usuel", "prenom", "adresse", "adresse2", "adresse3", "adresse4", "adresse5",
                             "nir_certifie", "cle_nir_certifie", "date_nir_certifie", "date_naissance", "rang_gemellaire",
                             "qualite", "service_amo", "debut_service_amo", "fin_service_amo", "ruf_amo" } },
    /* AMO rights: their period, then each coverage (period, ALD, situation) */
    { "periode_amo", 105, { "debut", "fin" } },
    { "couverture", 106, { "debut", "fin", "ald", "situation" } },
    /* AMC: the mutual insurer, its rights' period, the complementary data */
    { "mutuelle", 107, { "mut_ident", "mut_garanties", "mut_indictrt", "mut_typservsts", "mut_servicessts", "mut_aiguillagests" } },
    { "periode_mutuelle", 108, { "debut", "fin" } },
    { "complementaire", 109, { "compl_compb2", "compl_compedi", "compl_adherent", "compl_indictrt", "compl_debutvalid",
                               "compl_finvalid", "compl_routage", "compl_identhote", "compl_domaine", "compl_aiguillagests",
                               "compl_typservsts", "compl_servicessts" } },
};

static char *blanc(char *p)
{
    while (*p == ' ' || *p == '\t') p++;
    char *f = p + strlen(p);
    while (f > p && (f[-1] == ' ' || f[-1] == '\t' || f[-1] == '\r' || f[-1] == '\n')) *--f = 0;
    return p;
}

/* Lays the card's groups out as result blocks; 0 when the file cannot be read. */
static int lire_fichier_vitale(const char *fichier)
{
    char ligne[1024], champs[18][256];
    const struct groupe_vitale *g = NULL;
    FILE *f = fopen(fichier, "r");
    if (!f) return 0;
    for (int fin = 0; !fin;) {
        fin = !fgets(ligne, sizeof ligne, f);
        char *l = fin ? "[" : blanc(ligne), *egal;
        if (*l == '#' || !*l) continue;
        if (*l == '[') {
            if (g) {
                const char *c[18];
                int n = 0;
                while (n < 18 && g->champs[n]) { c[n] = champs[n]; n++; }
                sortie_bloc(g->type, n, c);
            }
            g = NULL;
            for (size_t i = 0; i < sizeof groupes_vitale / sizeof *groupes_vitale; i++)
                if (!strncmp(l + 1, groupes_vitale[i].nom, strlen(groupes_vitale[i].nom)) && l[1 + strlen(groupes_vitale[i].nom)] == ']')
                    g = &groupes_vitale[i];
            memset(champs, 0, sizeof champs);
        } else if (g && (egal = strchr(l, '='))) {
            *egal = 0;
            char *nom = blanc(l), *valeur = blanc(egal + 1);
            for (int i = 0; i < 18 && g->champs[i]; i++)
                if (!strcmp(nom, g->champs[i])) snprintf(champs[i], sizeof champs[i], "%s", valeur);
        }
    }
    fclose(f);
    return 1;
}

/* Reads the rights on the Vitale card in the reader resVitale, the CPS
   being in its reader resCPS: the card's groups as result blocks (block 101
   the insured, then for each beneficiary block 104 and the blocks of his
   rights). */
EXPORT int FISISV_LireDroitsVitale(const char *resCPS, const char *resVitale, const char *code, const char *date)
{
    (void)code; (void)date;
    if (!lib_ok) return LIB_NON_INITIALISEE;
    sortie_vider();
    if (!lecteurs((const char *[2]){ 0 })) return SSV_LECTEUR_MUET;
    if (!lecteur_nomme(resCPS, "LECTEUR_CPS") || !lecteur_nomme(resVitale, "LECTEUR_VITALE")) return RESSOURCE_INCONNUE;
    const char *cps = getenv("CARTE_CPS"), *vitale = getenv("CARTE_VITALE");
    struct stat st;
    if (!cps || !*cps || stat(cps, &st)) return CPS_ABSENTE;
    if (!vitale || !*vitale || !lire_fichier_vitale(vitale)) return VITALE_ABSENTE;
    return 0;
}

/* Field i (from 0) of a block's text (to free), NULL when it has none. */
static char *champ_bloc(const char *bloc, int i)
{
    const char *p = strstr(bloc, "<#F>"), *f;
    for (; p && i > 0; i--) p = strstr(p + 4, "<#F>");
    if (!p || !(f = strstr(p + 4, "<#F>"))) return NULL;
    return strndup(p + 4, (size_t)(f - p - 4));
}

/* The same, copied to out (empty when it has none). */
static void champ(const char *bloc, int i, char *out, size_t n)
{
    char *c = champ_bloc(bloc, i);
    snprintf(out, n, "%s", c ? c : "");
    free(c);
}

static char *base64(const char *s, size_t n)
{
    static const char t[] = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/";
    char *r = malloc(n / 3 * 4 + 8), *o = r;
    for (size_t i = 0; i < n; i += 3) {
        unsigned v = (unsigned char)s[i] << 16 | (i + 1 < n ? (unsigned char)s[i + 1] << 8 : 0) | (i + 2 < n ? (unsigned char)s[i + 2] : 0);
        *o++ = t[v >> 18]; *o++ = t[v >> 12 & 63];
        *o++ = i + 1 < n ? t[v >> 6 & 63] : '=';
        *o++ = i + 2 < n ? t[v & 63] : '=';
    }
    *o = 0;
    return r;
}

/* An input zone: the groups given since it was opened (-1 groups: none open). */
#define NB_GROUPES 512
struct zone { char *groupes[NB_GROUPES]; int n; };

static int zone_ouvrir(struct zone *z)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    for (int i = 0; i < z->n; i++) free(z->groupes[i]);
    z->n = 0;
    return 0;
}

/* One group (its text, or its bytes through the _bt declarations), up to its
   last separator: the callers pass whole buffers padded with spaces. */
static int zone_completer(struct zone *z, const char *bloc, int len)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    if (z->n < 0) return ORDRE_INCORRECT;
    if (!bloc || len <= 0) return TAILLE_BLOC;
    size_t n = strnlen(bloc, (size_t)len);
    while (n >= 4 && strncmp(bloc + n - 4, "<#F>", 4)) n--;
    if (n < 10 || z->n == NB_GROUPES) return TAILLE_BLOC;
    z->groupes[z->n++] = strndup(bloc, n);
    return 0;
}

/* The care sheet's input zone. */
static struct zone fse = { .n = -1 };
#define zone_fse fse.groupes
#define nb_zone_fse fse.n

EXPORT int FISISV_CommencerFSE(void) { return zone_ouvrir(&fse); }
EXPORT int FISISV_CompleterFSE(const char *bloc, int len) { return zone_completer(&fse, bloc, len); }

/* The invoices of the zone: blocks 15x (care sheet) and 16x (claim to the
   complementary insurer). Their fields: the lots' grouping criterion (CRL),
   the invoice number, the invoice's kind, the mode, the invoice (its groups,
   in base 64), then the Vitale card's serial number and the CPS's signature
   once they signed it. The CRL, as the callers cut it: the organism's fund
   (3 characters) and centre (4), the billing identification (8, then its
   key), the organism's regime (2), the invoice's kind (2: 01 care sheet, 02
   claim), the flow (R, T or D) and the securing mode (a digit); a claim's
   CRL goes on with zeros to its flow again at character 43. */
static int factures_zone(void)
{
    int n = 0;
    if (nb_zone_fse < 0) return ORDRE_INCORRECT;
    for (int i = 0; i < nb_zone_fse; i++)
        if (atoi(zone_fse[i]) / 10 == 15 || atoi(zone_fse[i]) / 10 == 16) n++;
    return n;
}

/* Invoice i of the zone again as a result block of the type given, with a
   last field added when ajout is given. */
static void facture_sortie(int i, int type, const char *ajout)
{
    char *c[17];
    int n = 0;
    while (n < 16 && (c[n] = champ_bloc(zone_fse[i], n))) n++;
    if (ajout) c[n++] = strdup(ajout);
    sortie_bloc(type, n, (const char **)c);
    while (n > 0) free(c[--n]);
}

/* Formats the zone's groups into the invoices asked (1 care sheet, 2 claim,
   3 both), for the flow and the mode of the cards (R real, T test CPS, D
   both test cards). */
EXPORT int FISISV_SSV_FormaterFactures(int factures, int securisation, char flux)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    if (nb_zone_fse < 0) return ORDRE_INCORRECT;
    if (factures < 1 || factures > 3 || !nb_zone_fse) return DONNEES_INCOHERENTES;
    char numero[64] = "", ident[64] = "", cle[8] = "", regime[8] = "", caisse[8] = "", centre[8] = "", crl[96], type[4], mode[2] = { flux, 0 };
    size_t taille = 0;
    for (int i = 0; i < nb_zone_fse; i++) {
        taille += strlen(zone_fse[i]);
        int t = atoi(zone_fse[i]);
        if (t == 1110) champ(zone_fse[i], 0, numero, sizeof numero);
        if (t == 1120) { champ(zone_fse[i], 0, ident, sizeof ident); champ(zone_fse[i], 1, cle, sizeof cle); }
        if (t == 1310) {
            champ(zone_fse[i], 0, regime, sizeof regime);
            champ(zone_fse[i], 1, caisse, sizeof caisse);
            champ(zone_fse[i], 2, centre, sizeof centre);
        }
    }
    if (!*numero || strlen(ident) != 8 || strlen(cle) != 1 || !*regime || !*caisse) return DONNEES_INCOHERENTES;
    char *groupes = malloc(taille + 1);
    *groupes = 0;
    for (int i = 0; i < nb_zone_fse; i++) strcat(groupes, zone_fse[i]);
    char *texte = base64(groupes, taille);
    sortie_vider();
    for (int f = 1; f <= 2; f++)
        if (factures & f) {
            int k = snprintf(crl, sizeof crl, "%03d%04d%s%s%02d%02d%c%d", atoi(caisse) % 1000, atoi(centre) % 10000, ident, cle,
                             atoi(regime) % 100, f, flux, securisation % 10);
            if (f == 2) snprintf(crl + k, sizeof crl - (size_t)k, "%0*d%c", 42 - k, 0, flux);
            snprintf(type, sizeof type, "%d", f);
            sortie_bloc(f == 1 ? 150 : 160, 5, (const char *[]){ crl, numero, type, mode, texte });
        }
    free(groupes);
    free(texte);
    return 0;
}

/* Encrypts the zone's invoices for their organism (blocks 151, 161). */
EXPORT int FISISV_SSV_ChiffrerFacture(void)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    int n = factures_zone();
    if (n <= 0) return n < 0 ? n : DONNEES_INCOHERENTES;
    sortie_vider();
    for (int i = 0; i < nb_zone_fse; i++)
        if (atoi(zone_fse[i]) / 10 == 15 || atoi(zone_fse[i]) / 10 == 16) facture_sortie(i, atoi(zone_fse[i]) / 10 * 10 + 1, NULL);
    return 0;
}

/* The Vitale card in the reader resVitale signs the zone's invoices: its
   serial number is added. */
EXPORT int FISISV_SSV_SignerFactureVitale(const char *resVitale)
{
    char serie[64] = "";
    if (!lib_ok) return LIB_NON_INITIALISEE;
    int n = factures_zone();
    if (n <= 0) return n < 0 ? n : DONNEES_INCOHERENTES;
    if (!lecteur_nomme(resVitale, "LECTEUR_VITALE")) return RESSOURCE_INCONNUE;
    const char *vitale = getenv("CARTE_VITALE");
    if (!vitale || !*vitale || !lire_fichier_vitale(vitale)) return VITALE_ABSENTE;
    for (int i = 0; i < nb_blocs; i++)
        if (types_blocs[i] == 101) champ(blocs[i], 1, serie, sizeof serie);
    sortie_vider();
    for (int i = 0; i < nb_zone_fse; i++)
        if (atoi(zone_fse[i]) / 10 == 15 || atoi(zone_fse[i]) / 10 == 16) facture_sortie(i, atoi(zone_fse[i]), serie);
    return 0;
}

/* The CPS in the reader resCPS signs the zone's invoices in the situation
   given (its number, a byte): the signature of each invoice's groups by the
   card's key is added (blocks 152, 162). With no code, the card opened before
   signs; never opened, the code is asked. */
/* The CPS in the reader resCPS, ready to sign with its code (*code; with no
   code, the card opened before signs, and a card never opened asks it): 0
   and its number of situations, or the card's answer. */
static int cps_prete(const char *resCPS, const char **code, int *situations)
{
    if (!lecteur_nomme(resCPS, "LECTEUR_CPS")) return RESSOURCE_INCONNUE;
    const char *f = getenv("CARTE_CPS");
    struct stat st;
    if (!f || !*f || stat(f, &st)) return CPS_ABSENTE;
    if (!*code || !**code) {
        if (strcmp(carte_ouverte, f)) return CODE_A_DONNER;
        *code = code_ouvert;
    }
    char *carte = carte_cps("Lire", 1, *code, NULL);
    if (!carte) return CPS_ABSENTE;
    *situations = 0;
    for (char *p = carte; (p = strchr(p, '\n')); p++) ++*situations;
    int faux = !*carte;
    free(carte);
    return faux ? CODE_FAUX : 0;
}

EXPORT int FISISV_SSV_SignerFactureCPS(const char *resCPS, const char *resVitale, const char *code, char situation)
{
    (void)resVitale;
    if (!lib_ok) return LIB_NON_INITIALISEE;
    int n = factures_zone(), situations, r;
    if (n <= 0) return n < 0 ? n : DONNEES_INCOHERENTES;
    if ((r = cps_prete(resCPS, &code, &situations))) return r;
    if ((unsigned char)situation < 1 || (unsigned char)situation > situations) return SITUATION_ABSENTE;
    sortie_vider();
    for (int i = 0; i < nb_zone_fse; i++) {
        int t = atoi(zone_fse[i]);
        if (t / 10 != 15 && t / 10 != 16) continue;
        char *texte = champ_bloc(zone_fse[i], 4);
        char *signature = texte ? carte_cps("Signer", 2, code, texte) : NULL;
        free(texte);
        if (!signature) return DONNEES_INCOHERENTES;
        facture_sortie(i, t / 10 * 10 + 2, signature);
        free(signature);
    }
    return 0;
}

/* A lot: its input zone holds a group 100 (the lot's number given by the
   caller) and the signed invoices to send (blocks 152, 162, as signed), all
   of one grouping criterion. */
static struct zone lot = { .n = -1 };

EXPORT int FISISV_CommencerLot(void) { return zone_ouvrir(&lot); }
EXPORT int FISISV_CompleterLot(const char *bloc, int len) { return zone_completer(&lot, bloc, len); }

static void ajouter(char **texte, size_t *n, const char *s)
{
    size_t l = strlen(s);
    *texte = realloc(*texte, *n + l + 1);
    memcpy(*texte + *n, s, l + 1);
    *n += l;
}

/* Ends the lot, signed by the CPS in the reader resCPS with its code (none:
   the card opened before). Its text, the lot file sent to the organism, has
   one line a part, fields separated by ";":
     LOT;emitter's type;emitter;addressee;lot number;date AAAAMMJJhhmm;invoices;CRL
     FAC;invoice number;kind;mode;invoice;...;signature   (one an invoice)
     FIN;the CPS's signature of the lines above
   the emitter being "00000" and the billing identification with its key, the
   addressee "000000" and the organism's regime, fund and centre. Blocks:
   200, the lot's identification (number, emitter's type, emitter, addressee,
   invoices, date); 210, the lot's text. */
EXPORT int FISISV_TerminerLot(const char *resCPS, const char *resVitale, const char *code)
{
    (void)resVitale;
    if (!lib_ok) return LIB_NON_INITIALISEE;
    if (lot.n < 0) return ORDRE_INCORRECT;
    char numero[32] = "", crl[96] = "", c[96], ligne[256], date[16], emetteur[32], destinataire[32], nb[16];
    int factures = 0, situations, r;
    for (int i = 0; i < lot.n; i++) {
        int t = atoi(lot.groupes[i]);
        if (t == 100) champ(lot.groupes[i], 0, numero, sizeof numero);
        if (t != 152 && t != 162) continue;
        factures++;
        champ(lot.groupes[i], 0, c, sizeof c);
        if (!*crl) strcpy(crl, c);
        if (strcmp(c, crl)) return DONNEES_INCOHERENTES;
    }
    if (!*numero || !factures || strlen(crl) < 22) return DONNEES_INCOHERENTES;
    if ((r = cps_prete(resCPS, &code, &situations))) return r;
    time_t t = time(NULL);
    strftime(date, sizeof date, "%Y%m%d%H%M", localtime(&t));
    snprintf(emetteur, sizeof emetteur, "00000%.9s", crl + 7);
    snprintf(destinataire, sizeof destinataire, "000000%.2s%.7s", crl + 16, crl);
    snprintf(nb, sizeof nb, "%d", factures);
    char *texte = NULL;
    size_t n = 0;
    snprintf(ligne, sizeof ligne, "LOT;PS;%s;%s;%s;%s;%d;%s\r\n", emetteur, destinataire, numero, date, factures, crl);
    ajouter(&texte, &n, ligne);
    for (int i = 0; i < lot.n; i++) {
        int type = atoi(lot.groupes[i]);
        if (type != 152 && type != 162) continue;
        ajouter(&texte, &n, "FAC");
        char *f;
        for (int k = 1; (f = champ_bloc(lot.groupes[i], k)); k++) {
            ajouter(&texte, &n, ";");
            ajouter(&texte, &n, f);
            free(f);
        }
        ajouter(&texte, &n, "\r\n");
    }
    char *signature = carte_cps("Signer", 2, code, texte);
    if (!signature) { free(texte); return DONNEES_INCOHERENTES; }
    ajouter(&texte, &n, "FIN;");
    ajouter(&texte, &n, signature);
    ajouter(&texte, &n, "\r\n");
    free(signature);
    sortie_vider();
    sortie_bloc(200, 6, (const char *[]){ numero, "PS", emetteur, destinataire, nb, date });
    sortie_bloc(210, 1, (const char *[]){ texte });
    free(texte);
    return 0;
}

/* Fields of a line cut at its ";" (at most n; the line is cut in place). */
static int couper(char *ligne, char **champs, int n)
{
    int k = 0;
    for (char *p = ligne; k < n; ) {
        champs[k++] = p;
        if (!(p = strchr(p, ';'))) break;
        *p++ = 0;
    }
    return k;
}

/* Translates an acknowledgement (ARL) that the organism returns for lots,
   the whole file given as the field of a block 30. Its lines:
     ARL;ARL number;date AAAAMMJJhhmm
     LOT;emitter's type;emitter;addressee;lot number;received AAAAMMJJhhmm;kind of code;code;label
   one line LOT a lot acknowledged, its first four fields those of the lot
   file's first line, an empty code for a lot accepted. One block 31 a lot:
   ARL number, its date, the lot's emitter's type, emitter, addressee and
   number, date received, kind of code, code, label. */
EXPORT int FISISV_TraduireARL(const char *buf, int len)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    sortie_vider();
    if (!buf || len <= 0) return TAILLE_BLOC;
    char *bloc = strndup(buf, (size_t)len), *texte = atoi(bloc) == 30 ? champ_bloc(bloc, 0) : NULL, *arl[3] = { 0 }, *l[9];
    free(bloc);
    if (!texte) return DONNEES_INCOHERENTES;
    for (char *ligne = strtok(texte, "\r\n"); ligne; ligne = strtok(NULL, "\r\n")) {
        if (!strncmp(ligne, "ARL;", 4) && !arl[0]) {
            couper(ligne, arl, 3);
        } else if (!strncmp(ligne, "LOT;", 4) && arl[0]) {
            int k = couper(ligne, l, 9);
            while (k < 9) l[k++] = "";
            sortie_bloc(31, 10, (const char *[]){ arl[1], arl[2] ? arl[2] : "", l[1], l[2], l[3], l[4], l[5], l[6], l[7], l[8] });
        }
    }
    free(texte);
    return nb_blocs ? 0 : DONNEES_INCOHERENTES;
}

/* The head and the end of a file of lots, from the caller's blocks: 10 (90
   for claims) the grouping, 12 (92) the date, the file's number, its lots
   and invoices and, for care sheets, the addressee's application, type and
   number; 14 (94) the emitter's type, number and message. Blocks 20 and 21
   (25, 26): the file's first and last lines. */
EXPORT int FISISV_FormaterFichier(const char *b10, int l10, const char *b12, int l12, const char *b14, int l14)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    sortie_vider();
    if (!b10 || !b12 || !b14 || l10 <= 0 || l12 <= 0 || l14 <= 0) return TAILLE_BLOC;
    int claims = atoi(b10) == 90;
    if (atoi(b10) != (claims ? 90 : 10) || atoi(b12) != atoi(b10) + 2 || atoi(b14) != atoi(b10) + 4) return DONNEES_INCOHERENTES;
    char f12[7][64], f14[3][64], tete[640], fin[128];
    for (int i = 0; i < 7; i++) champ(b12, i, f12[i], sizeof f12[i]);
    for (int i = 0; i < 3; i++) champ(b14, i, f14[i], sizeof f14[i]);
    snprintf(tete, sizeof tete, "FIC;%s;%s;%s;%s;%s;%s;%s;%s;%s;%s", f12[0], f12[1], f12[2], f12[3], f12[4], f12[5], f12[6], f14[0], f14[1], f14[2]);
    snprintf(fin, sizeof fin, "FFI;%s;%s;%s", f12[1], f12[2], f12[3]);
    sortie_bloc(claims ? 25 : 20, 1, (const char *[]){ tete });
    sortie_bloc(claims ? 26 : 21, 1, (const char *[]){ fin });
    return 0;
}

/* The date and hour of the reader res (AAAAMMJJhhmm): its clock, set by
   FISISV_MajDateLecteur. The result blocks are left as they are. */
EXPORT int FISISV_LireDateLecteur(const char *res, char *buf, int len)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    if (!lecteurs((const char *[2]){ 0 })) return SSV_LECTEUR_MUET;
    if (!lecteur_nomme(res, "LECTEUR_VITALE") && !lecteur_nomme(res, "LECTEUR_CPS")) return RESSOURCE_INCONNUE;
    if (!buf || len < 13) return BUFFER_TROP_PETIT;
    date_lecteur(buf);
    vb_clean_after(buf, 12, (size_t)len);
    return 0;
}

EXPORT int FISISV_MajDateLecteur(const char *res, const char *buf, int len)
{
    struct tm tm = { 0 };
    if (!lib_ok) return LIB_NON_INITIALISEE;
    if (!lecteurs((const char *[2]){ 0 })) return SSV_LECTEUR_MUET;
    if (!lecteur_nomme(res, "LECTEUR_VITALE") && !lecteur_nomme(res, "LECTEUR_CPS")) return RESSOURCE_INCONNUE;
    if (!buf || len < 12 || sscanf(buf, "%4d%2d%2d%2d%2d", &tm.tm_year, &tm.tm_mon, &tm.tm_mday, &tm.tm_hour, &tm.tm_min) != 5)
        return DONNEES_INCOHERENTES;
    tm.tm_year -= 1900;
    tm.tm_mon--;
    tm.tm_isdst = -1;
    time_t t = mktime(&tm);
    if (t == (time_t)-1) return DONNEES_INCOHERENTES;
    decalage_lecteur = t - time(NULL);
    return 0;
}

/* Compression (gzip) as the e-mails of lots and returns use it: zlib's. */
EXPORT int FISISV_ZLIB_Get_Taille_Decompressee_buffer_GZIP(const unsigned char *src, int n)
{
    if (!src || n < 18) return -1;
    return (int)(src[n - 4] | src[n - 3] << 8 | src[n - 2] << 16 | (unsigned)src[n - 1] << 24);
}

EXPORT int FISISV_ZLIB_Decompresser_buffer_GZIP(unsigned char *dest, int *destLen, const unsigned char *src, int n)
{
    z_stream z = { .next_in = (Bytef *)src, .avail_in = (uInt)n, .next_out = dest, .avail_out = (uInt)*destLen };
    if (inflateInit2(&z, 16 + MAX_WBITS) != Z_OK) return -1;
    int r = inflate(&z, Z_FINISH);
    *destLen = (int)z.total_out;
    inflateEnd(&z);
    return r == Z_STREAM_END ? 0 : -1;
}

EXPORT int FISISV_ZLIB_Compresser_buffer_GZIP_Name(unsigned char *dest, int *destLen, const unsigned char *src, int n, const char *nom)
{
    z_stream z = { .next_in = (Bytef *)src, .avail_in = (uInt)n, .next_out = dest, .avail_out = (uInt)*destLen };
    gz_header h = { .name = (Bytef *)(nom && *nom ? nom : NULL), .os = 255, .time = (uLong)time(NULL) };
    if (deflateInit2(&z, Z_DEFAULT_COMPRESSION, Z_DEFLATED, 16 + MAX_WBITS, 8, Z_DEFAULT_STRATEGY) != Z_OK) return -1;
    deflateSetHeader(&z, &h);
    int r = deflate(&z, Z_FINISH);
    *destLen = (int)z.total_out;
    deflateEnd(&z);
    return r == Z_STREAM_END ? 0 : -1;
}

EXPORT void FISISV_ZLIB_Compresser_GZIP(const char *fichier, const char *sortie)
{
    char b[8192];
    size_t n;
    FILE *f = fopen(fichier, "rb");
    gzFile g = f ? gzopen(sortie, "wb") : NULL;
    if (g)
        while ((n = fread(b, 1, sizeof b, f)) > 0) gzwrite(g, b, (unsigned)n);
    if (g) gzclose(g);
    if (f) fclose(f);
}

/* Unpacks the file in place (a file not compressed stays as it is). */
EXPORT int64_t FISISV_ZLIB_Decompresser_GZIP(const char *fichier)
{
    char b[8192], tmp[WP_MAX];
    int n, r = -1;
    snprintf(tmp, sizeof tmp, "%s.gz~", fichier);
    gzFile g = gzopen(fichier, "rb");
    FILE *f = g ? fopen(tmp, "wb") : NULL;
    if (f) {
        while ((n = gzread(g, b, sizeof b)) > 0) fwrite(b, 1, (size_t)n, f);
        r = n < 0 ? -1 : 0;
        fclose(f);
        if (!r) r = rename(tmp, fichier);
        else remove(tmp);
    }
    if (g) gzclose(g);
    return r;
}

/* The versions of the referential (block 3600: referential, CCAM base, date
   of the practice's changes, variant, comment, revision, software) and of
   the tariff modules (one block 3780 a module: identifier, version, tables'
   version, variant, comment). The referential holds the acts of its file
   (below) and no change. */
EXPORT int FISISV_SRT_LireVersion(void)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    sortie_vider();
    if (!srt_ok) return SRT_ABSENT;
    sortie_bloc(3600, 7, (const char *[]){ SRT_VERSION_REFERENTIEL, "0000", "", "00", "Référentiel de démonstration", "00", SRT_VERSION_LOGICIEL });
    return 0;
}

EXPORT int FISISV_STS_LireVersion(void)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    sortie_vider();
    if (!sts_ok) return STS_ABSENT;
    sortie_bloc(3780, 5, (const char *[]){ STS_MODULE, STS_VERSION, STS_VERSION, "00", "Tarification" });
    return 0;
}

/* The referential (SRT) as the consultation's act checks call it: an input
   zone opened, filled with groups, then a datum consulted or a rule applied.
   Its acts are those of referentiel-ccam.txt beside this library (one act a
   line: code;chapters from the root, parted by " / ";short label;label;
   notes;keywords parted by spaces;grouping code;price in hundredths;first day
   (AAAAMMJJ); "#" opens a comment). For the act that the zone's group 3100,
   3101 or 3102 names (its first field), these data are found: its chapters
   from the deepest (CCAM-16a: their count, then each), its short label
   (CCAM-7), its label (CCAM-8) and its notes (CCAM-11), each in a block 3112
   (a text); that it exists (CCAM-1: "O") in a block 3116 (a yes or no); its
   first and last day (CCAM-18, CCAM-19: none) in a block 3113
   (a date); its price in hundredths (CCAM-37) in a block 3117 (an amount);
   its grouping code (CCAM-42) in a block 3118 (a code). With no act, the
   list of keywords (TB21-1: their count, then each, block 3112). Any other
   datum is found with no record, a rule applied finds no breach, and no
   result block is left to fetch. */
static int zone_srt; /* groups in the open input zone, -1 when none is open */
static char acte_zone[16]; /* the act the zone names */

__attribute__((constructor)) static void zone_fermee(void) { zone_srt = -1; }

#define NB_ACTES 512
static char *actes[NB_ACTES][9];
static int nb_actes = -1;

static void referentiel_lire(void)
{
    Dl_info moi;
    char chemin[WP_MAX], ligne[8192];
    if (nb_actes >= 0) return;
    nb_actes = 0;
    if (!dladdr((void *)referentiel_lire, &moi)) return;
    snprintf(chemin, sizeof chemin, "%s", moi.dli_fname);
    char *fin = strrchr(chemin, '/');
    snprintf(fin ? fin + 1 : chemin, sizeof chemin - (size_t)(fin ? fin + 1 - chemin : 0), "referentiel-ccam.txt");
    FILE *f = fopen(chemin, "r");
    if (!f) return;
    while (nb_actes < NB_ACTES && fgets(ligne, sizeof ligne, f)) {
        char *c[9];
        ligne[strcspn(ligne, "\r\n")] = 0;
        if (*ligne == '#' || couper(ligne, c, 9) < 9) continue;
        for (int k = 0; k < 9; k++) actes[nb_actes][k] = strdup(c[k]);
        nb_actes++;
    }
    fclose(f);
}

static int srt_pret(void)
{
    if (!lib_ok) return LIB_NON_INITIALISEE;
    referentiel_lire();
    return 0;
}

EXPORT int FISISV_SRT_CommencerZoneEntree(void)
{
    int r = srt_pret();
    if (r) return r;
    zone_srt = 0;
    acte_zone[0] = 0;
    return 0;
}

EXPORT int FISISV_SRT_CompleterZoneEntree(const char *bloc, int len)
{
    int r = srt_pret();
    if (r) return r;
    if (zone_srt < 0) return ORDRE_INCORRECT;
    if (!bloc || len <= 0) return TAILLE_BLOC;
    if (atoi(bloc) >= 3100 && atoi(bloc) <= 3102) {
        char *code = champ_bloc(bloc, 0);
        snprintf(acte_zone, sizeof acte_zone, "%s", code ? code : "");
        free(code);
    }
    zone_srt++;
    return 0;
}

static int srt_question(void)
{
    int r = srt_pret();
    sortie_vider();
    if (r) return r;
    if (zone_srt < 0) return ORDRE_INCORRECT;
    return 0;
}

EXPORT int FISISV_SRT_ConsulterDonnee(const char *id, const char *date)
{
    (void)date;
    int r = srt_question();
    if (r || !id) return r;
    char texte[8192], nombre[12];
    const char *champs[256];
    int n = 1;
    if (!strcmp(id, "TB21-1") && !acte_zone[0]) {
        size_t l = 0;
        texte[0] = 0;
        for (int a = 0; a < nb_actes && l < sizeof texte; a++) l += (size_t)snprintf(texte + l, sizeof texte - l, " %s", actes[a][5]);
        for (char *m = strtok(texte, " "); m && n < 256; m = strtok(NULL, " ")) {
            int k = 1;
            while (k < n && strcmp(champs[k], m)) k++;
            if (k == n) champs[n++] = m;
        }
        sprintf(nombre, "%d", n - 1);
        champs[0] = nombre;
        sortie_bloc(3112, n, champs);
        return 0;
    }
    for (int a = 0; a < nb_actes; a++) {
        if (strcmp(actes[a][0], acte_zone)) continue;
        if (!strcmp(id, "CCAM-16a")) {
            /* the chapters from the root, kept in order, are given back from the deepest */
            const char *racine[64];
            snprintf(texte, sizeof texte, "%s", actes[a][1]);
            int k = 0;
            for (char *c = strtok(texte, "/"); c && k < 64; c = strtok(NULL, "/")) {
                while (*c == ' ') c++;
                for (char *e = c + strlen(c); e > c && e[-1] == ' '; ) *--e = 0;
                racine[k++] = c;
            }
            while (k) champs[n++] = racine[--k];
            sprintf(nombre, "%d", n - 1);
            champs[0] = nombre;
            sortie_bloc(3112, n, champs);
        }
        else if (!strcmp(id, "CCAM-7")) sortie_bloc(3112, 1, (const char **)&actes[a][2]);
        else if (!strcmp(id, "CCAM-8")) sortie_bloc(3112, 1, (const char **)&actes[a][3]);
        else if (!strcmp(id, "CCAM-11")) sortie_bloc(3112, 1, (const char **)&actes[a][4]);
        else if (!strcmp(id, "CCAM-1")) sortie_bloc(3116, 1, (const char *[]){ "O" });
        else if (!strcmp(id, "CCAM-18")) sortie_bloc(3113, 1, (const char **)&actes[a][8]);
        else if (!strcmp(id, "CCAM-19")) sortie_bloc(3113, 1, (const char *[]){ "" });
        else if (!strcmp(id, "CCAM-42")) sortie_bloc(3118, 1, (const char **)&actes[a][6]);
        else if (!strcmp(id, "CCAM-37")) sortie_bloc(3117, 1, (const char **)&actes[a][7]);
        break;
    }
    return 0;
}
EXPORT int FISISV_SRT_ControlerDonnees(const char *id, const char *date) { (void)id; (void)date; return srt_question(); }
EXPORT int FISISV_SRT_AppliquerRegle(const char *id) { (void)id; return srt_question(); }
EXPORT int FISISV_SRT_ControleComplet(void) { return srt_question(); }

/* The referential's act searches, their answer one block 3000 (the count of
   acts found, then their codes): by filter, the acts whose code starts with
   it (all for an empty one); by keyword, those that hold a keyword starting
   with it, in any search frame. */
static int srt_rechercher(const char *filtre, int mot_cle)
{
    int r = srt_pret();
    sortie_vider();
    if (r) return r;
    const char *champs[NB_ACTES + 1];
    char nombre[12], mots[8192];
    size_t l = filtre ? strlen(filtre) : 0;
    int n = 1;
    for (int a = 0; a < nb_actes; a++) {
        int trouve = !mot_cle && !strncmp(actes[a][0], filtre ? filtre : "", l);
        if (mot_cle) {
            snprintf(mots, sizeof mots, "%s", actes[a][5]);
            for (char *m = strtok(mots, " "); m && !trouve; m = strtok(NULL, " ")) trouve = !strncasecmp(m, filtre ? filtre : "", l);
        }
        if (trouve) champs[n++] = actes[a][0];
    }
    sprintf(nombre, "%d", n - 1);
    champs[0] = nombre;
    sortie_bloc(3000, n, champs);
    return 0;
}
EXPORT int FISISV_SRT_RechercherParFiltre(const char *filtre) { return srt_rechercher(filtre, 0); }
EXPORT int FISISV_SRT_RechercherParMotCle(const char *mot, int cadre) { (void)cadre; return srt_rechercher(mot, 1); }

/* The tariff modules (STS) as the care sheet asks them for the
   complementary insurer's share: an input zone opened and filled with the
   sheet's groups, then the tariff (or the assistance, for the prestation
   given, 0 for all). Each prestation group (1610 NGAP, 1620 and 1630 CCAM)
   comes back with its complementary amount: the complementary total the
   invoice asks (block 1910, its last field) shared out over the
   prestations in their order, each taking at most what the compulsory
   scheme leaves of its reimbursement base, and no more than its fees less
   the compulsory amount. Amounts in hundredths. */
static struct zone sts = { .n = -1 };

EXPORT int FISISV_STS_CommencerZoneEntree(void) { return zone_ouvrir(&sts); }
EXPORT int FISISV_STS_CompleterZoneEntree(const char *bloc, int len) { return zone_completer(&sts, bloc, len); }

static int sts_tarifer(int prestation)
{
    /* Per group type: the fields of the fees, the base and the compulsory
       amount; the complementary amount is the field after it. */
    static const int prestations[][4] = { { 1610, 5, 11, 13 }, { 1620, 3, 6, 8 }, { 1630, 4, 6, 8 } };
    if (!lib_ok) return LIB_NON_INITIALISEE;
    sortie_vider();
    if (!sts_ok) return STS_ABSENT;
    if (sts.n < 0) return ORDRE_INCORRECT;
    long reste = 0;
    for (int i = 0; i < sts.n; i++)
        if (atoi(sts.groupes[i]) == 1910) {
            char *total = champ_bloc(sts.groupes[i], 5);
            reste = total ? atol(total) : 0;
            free(total);
        }
    for (int i = 0; i < sts.n; i++)
        for (int p = 0; p < 3; p++) {
            const int *t = prestations[p];
            char *c[32], part_amc[24];
            int n = 0;
            if (atoi(sts.groupes[i]) != t[0]) continue;
            while (n < 32 && (c[n] = champ_bloc(sts.groupes[i], n))) n++;
            if (n > t[3] + 1 && (!prestation || atoi(c[0]) == prestation)) {
                long amo = atol(c[t[3]]), part = atol(c[t[2]]) - amo;
                if (part > atol(c[t[1]]) - amo) part = atol(c[t[1]]) - amo;
                if (part > reste) part = reste;
                if (part < 0) part = 0;
                reste -= part;
                snprintf(part_amc, sizeof part_amc, "%ld", part);
                free(c[t[3] + 1]);
                c[t[3] + 1] = strdup(part_amc);
                sortie_bloc(t[0], n, (const char **)c);
            }
            while (n > 0) free(c[--n]);
        }
    return 0;
}

EXPORT int FISISV_STS_Tarification(const char *motif) { (void)motif; return sts_tarifer(0); }
EXPORT int FISISV_STS_Assistance(const char *motif, int prestation) { (void)motif; return sts_tarifer(prestation); }
