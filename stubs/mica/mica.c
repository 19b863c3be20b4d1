/*
 * Stand-in for mica.dll, the card-reader middleware that Assembly_MICA calls through DllImport.
 * It is not the vendor's library: it reads test cards from plain text files instead of a reader.
 *
 * Test cards: the folder named by the environment variable CARTES_TEST (default: stubs/cartes
 * relative to the current directory). "cps.txt" is the CPS card in the reader, "vitale.txt" the
 * Vitale card; a missing file is a card absent. The format is documented in stubs/cartes/README.
 * Only the lines KEY=VALUE are read here: SERIE (card serial), PIN (holder code, CPS only), and
 * every other key but the GROUPEn lines of the SESAM-Vitale stand-in is copied into the
 * assertion as an attribute.
 * Return codes: 0 success, 0xA000 CPS absent, 0xA001 Vitale absent, 0xA002 wrong PIN,
 * 0xA003 PIN not given, 0xA004 no assertion to fetch, 0xA005 buffer too small.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>

#define ERR_CPS_ABSENTE 0xA000
#define ERR_VITALE_ABSENTE 0xA001
#define ERR_CODE_FAUX 0xA002
#define ERR_CODE_NONRENS 0xA003
#define ERR_PAS_ASSERTION 0xA004
#define ERR_TAILLE 0xA005
#define TAILLE_ATTR 256
#define TAILLE_LECTEUR 266
#define MAX_LIGNES 64

typedef struct { char cle[64]; char valeur[256]; } ligne_t;
typedef struct { int nb; ligne_t l[MAX_LIGNES]; } carte_t;

static char *assertion_ps = NULL, *assertion_vitale = NULL;
static char serie_ps[33], serie_vitale[33];
static unsigned compteur = 0;

static const char *dossier(void)
{
    const char *d = getenv("CARTES_TEST");
    return (d && *d) ? d : "stubs/cartes";
}

/* Reads one card file; returns 0 when the card is absent. */
static int lire_carte(const char *nom, carte_t *c)
{
    char chemin[1024], buf[400];
    snprintf(chemin, sizeof chemin, "%s/%s", dossier(), nom);
    FILE *f = fopen(chemin, "r");
    c->nb = 0;
    if (!f) return 0;
    while (fgets(buf, sizeof buf, f) && c->nb < MAX_LIGNES) {
        buf[strcspn(buf, "\r\n")] = 0;
        char *eg = strchr(buf, '=');
        if (buf[0] == '#' || !eg) continue;
        *eg = 0;
        snprintf(c->l[c->nb].cle, sizeof c->l[0].cle, "%s", buf);
        snprintf(c->l[c->nb].valeur, sizeof c->l[0].valeur, "%s", eg + 1);
        c->nb++;
    }
    fclose(f);
    return 1;
}

static const char *valeur(const carte_t *c, const char *cle)
{
    for (int i = 0; i < c->nb; i++)
        if (strcmp(c->l[i].cle, cle) == 0) return c->l[i].valeur;
    return "";
}

/* Appends text to a growing buffer, escaping XML special characters when asked. */
static void ajouter(char **buf, size_t *lg, const char *txt, int echapper)
{
    for (; *txt; txt++) {
        const char *s = NULL;
        char un[2] = { *txt, 0 };
        if (echapper && *txt == '<') s = "&lt;";
        else if (echapper && *txt == '>') s = "&gt;";
        else if (echapper && *txt == '&') s = "&amp;";
        else if (echapper && *txt == '"') s = "&quot;";
        else s = un;
        size_t n = strlen(s);
        *buf = realloc(*buf, *lg + n + 1);
        memcpy(*buf + *lg, s, n + 1);
        *lg += n;
    }
}

static void attribut(char **buf, size_t *lg, const char *nom, const char *val)
{
    ajouter(buf, lg, "<saml2:Attribute Name=\"", 0);
    ajouter(buf, lg, nom, 1);
    ajouter(buf, lg, "\"><saml2:AttributeValue>", 0);
    ajouter(buf, lg, val, 1);
    ajouter(buf, lg, "</saml2:AttributeValue></saml2:Attribute>", 0);
}

/* Builds the assertion: issuer the CPS, subject the card, the card's data then the caller's
 * attributes (512-byte name/value records). */
static char *construire(const char *type, const carte_t *cps, const carte_t *sujet,
                        unsigned short nb, const unsigned char *attrs)
{
    char *buf = NULL, tmp[128];
    size_t lg = 0;
    time_t t = time(NULL);
    strftime(tmp, sizeof tmp, "%Y-%m-%dT%H:%M:%SZ", gmtime(&t));
    ajouter(&buf, &lg, "<?xml version=\"1.0\" encoding=\"UTF-8\"?><saml2:Assertion xmlns:saml2=\"urn:oasis:names:tc:SAML:2.0:assertion\" Version=\"2.0\" IssueInstant=\"", 0);
    ajouter(&buf, &lg, tmp, 0);
    snprintf(tmp, sizeof tmp, "\" ID=\"_%s%s%u\"><saml2:Issuer>", type, valeur(sujet, "SERIE"), ++compteur);
    ajouter(&buf, &lg, tmp, 0);
    ajouter(&buf, &lg, valeur(cps, "SERIE"), 1);
    ajouter(&buf, &lg, "</saml2:Issuer><saml2:Subject><saml2:NameID>", 0);
    ajouter(&buf, &lg, valeur(sujet, "SERIE"), 1);
    ajouter(&buf, &lg, "</saml2:NameID></saml2:Subject><saml2:AttributeStatement>", 0);
    attribut(&buf, &lg, "typeCarte", type);
    for (int i = 0; i < sujet->nb; i++)
        if (strcmp(sujet->l[i].cle, "PIN") != 0 && strncmp(sujet->l[i].cle, "GROUPE", 6) != 0)
            attribut(&buf, &lg, sujet->l[i].cle, sujet->l[i].valeur);
    for (int i = 0; i < nb && attrs; i++) {
        char nom[TAILLE_ATTR + 1], val[TAILLE_ATTR + 1];
        memcpy(nom, attrs + i * 2 * TAILLE_ATTR, TAILLE_ATTR);
        memcpy(val, attrs + i * 2 * TAILLE_ATTR + TAILLE_ATTR, TAILLE_ATTR);
        nom[TAILLE_ATTR] = val[TAILLE_ATTR] = 0;
        attribut(&buf, &lg, nom, val);
    }
    ajouter(&buf, &lg, "</saml2:AttributeStatement></saml2:Assertion>", 0);
    return buf;
}

unsigned short MICA_Init(unsigned char *buffer) { (void)buffer; return 0; }

unsigned short MICA_Terminer(void)
{
    free(assertion_ps); free(assertion_vitale);
    assertion_ps = assertion_vitale = NULL;
    return 0;
}

unsigned short MICA_LireVersion(char *version)
{
    snprintf(version, 32, "MICA stand-in 1.0");
    return 0;
}

static unsigned short presence(const char *fichier, char *numSerie, unsigned char *etat)
{
    carte_t c;
    if (!lire_carte(fichier, &c)) { etat[0] = 3; numSerie[0] = 0; return 0; }
    const char *serie = valeur(&c, "SERIE");
    if (numSerie[0] == 0) etat[0] = 0;
    else etat[0] = strcmp(numSerie, serie) == 0 ? 1 : 2;
    snprintf(numSerie, 32, "%s", serie);
    return 0;
}

unsigned short MICA_ControlePresenceCarteCPS(const char *ressource, char *numSerie, unsigned char *etat)
{ (void)ressource; return presence("cps.txt", numSerie, etat); }

unsigned short MICA_ControlePresenceCarteVitale(const char *ressource, char *numSerie, unsigned char *etat)
{ (void)ressource; return presence("vitale.txt", numSerie, etat); }

/* Readers: the lines of "lecteurs.txt" in the card folder, else the two readers the code names. */
unsigned short MICA_ListeLecteurs(unsigned char *infos, unsigned short *nb)
{
    char noms[8][256], chemin[1024];
    int n = 0;
    snprintf(chemin, sizeof chemin, "%s/lecteurs.txt", dossier());
    FILE *f = fopen(chemin, "r");
    if (f) {
        while (n < 8 && fgets(noms[n], 256, f)) {
            noms[n][strcspn(noms[n], "\r\n")] = 0;
            if (noms[n][0]) n++;
        }
        fclose(f);
    } else {
        strcpy(noms[n++], "CPS");
        strcpy(noms[n++], "Log_SV");
    }
    if (infos) {
        if (*nb < n) return ERR_TAILLE;
        memset(infos, 0, (size_t)n * TAILLE_LECTEUR);
        for (int i = 0; i < n; i++) strncpy((char *)infos + i * TAILLE_LECTEUR, noms[i], 255);
    }
    *nb = (unsigned short)n;
    return 0;
}

static unsigned short longueur(const char *a) { return (unsigned short)strlen(a); }

unsigned short MICA_GenererAssertionSigneeCPS(const char *ressource, const char *code, unsigned short nb,
    const unsigned char *attrs, unsigned short *lgAssertion, char *numSerie)
{
    carte_t cps;
    (void)ressource;
    if (!lire_carte("cps.txt", &cps)) return ERR_CPS_ABSENTE;
    if (!code || !*code) return ERR_CODE_NONRENS;
    if (strcmp(code, valeur(&cps, "PIN")) != 0) return ERR_CODE_FAUX;
    free(assertion_ps);
    assertion_ps = construire("CPS", &cps, &cps, nb, attrs);
    snprintf(serie_ps, sizeof serie_ps, "%s", valeur(&cps, "SERIE"));
    snprintf(numSerie, 32, "%s", serie_ps);
    *lgAssertion = longueur(assertion_ps);
    return 0;
}

unsigned short MICA_GenererAssertionVitale(const char *ressVitale, const char *ressCPS, const char *emetteur,
    unsigned short nb, const unsigned char *attrs, unsigned int signature, unsigned short *lgAssertion, char *numSerie)
{
    carte_t cps, vitale;
    (void)ressVitale; (void)ressCPS; (void)emetteur; (void)signature;
    if (!lire_carte("cps.txt", &cps)) return ERR_CPS_ABSENTE;
    if (!lire_carte("vitale.txt", &vitale)) return ERR_VITALE_ABSENTE;
    free(assertion_vitale);
    assertion_vitale = construire("VITALE", &cps, &vitale, nb, attrs);
    snprintf(serie_vitale, sizeof serie_vitale, "%s", valeur(&vitale, "SERIE"));
    snprintf(numSerie, 32, "%s", serie_vitale);
    *lgAssertion = longueur(assertion_vitale);
    return 0;
}

/* Hands back the last assertion while the same card is in the reader; a zero length in means the
 * caller did not say how large its buffer is. */
static unsigned short recuperer(const char *assertion, const char *serie, const char *fichier,
    unsigned char *buf, unsigned short *lg, char *numSerie)
{
    carte_t c;
    if (!assertion) return ERR_PAS_ASSERTION;
    if (!lire_carte(fichier, &c))
        return strcmp(fichier, "cps.txt") == 0 ? ERR_CPS_ABSENTE : ERR_VITALE_ABSENTE;
    if (strcmp(valeur(&c, "SERIE"), serie) != 0 || (numSerie[0] && strcmp(numSerie, serie) != 0))
        return ERR_PAS_ASSERTION;
    unsigned short n = longueur(assertion);
    if (*lg != 0 && *lg < n) return ERR_TAILLE;
    memcpy(buf, assertion, n);
    *lg = n;
    snprintf(numSerie, 32, "%s", serie);
    return 0;
}

unsigned short MICA_RecupererAssertionSigneeCPS(unsigned char *assertion, unsigned short *lg, char *numSerie)
{ return recuperer(assertion_ps, serie_ps, "cps.txt", assertion, lg, numSerie); }

unsigned short MICA_RecupererAssertionVitale(unsigned char *assertion, unsigned short *lg, char *numSerie)
{ return recuperer(assertion_vitale, serie_vitale, "vitale.txt", assertion, lg, numSerie); }
