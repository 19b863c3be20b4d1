/*
 * Stand-in for the SESAM-Vitale libraries (SSVW32, SGDW32, SRTW32, STSW32, SISW32) that VelraRo
 * declares: it is not the vendor's software. It reads the same test cards as the mica stand-in
 * (folder CARTES_TEST, see stubs/cartes/README) and fills real SGD sessions with them.
 *
 * SGD sessions hold groups in the order they were added; each group has an identifier, an
 * occurrence number (counted per identifier) and its fields. The card files give the groups as
 * lines GROUPEn=field1;field2;... in card order.
 * SIS_LireCartePS checks the holder code and copies groups 1 and 2 of cps.txt.
 * SIS_LireDroitsVitale copies the groups of vitale.txt: groups 101 to 104 always, the others
 * (rights periods 105 to 111) only once the CPS holder code is right. An empty code is the one
 * typed on the reader's keypad: in a stand-in, the setting CODE_PORTEUR_CPS.
 * Return codes: 61441 CPS absent, 61443 wrong holder code, 61457 Vitale absent;
 * SGD: 1 unknown session, 2 no free session, 3 no such group or field, 4 buffer too small.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define MAX_SESSIONS 16
#define MAX_GROUPES 256
#define MAX_CHAMPS 64

typedef struct { short id, occ; int nb; char *champs[MAX_CHAMPS]; } groupe_t;
typedef struct { int utilisee; int nb; groupe_t g[MAX_GROUPES]; } session_t;

static session_t sessions[MAX_SESSIONS + 1];

static session_t *session(short n)
{
    return (n >= 1 && n <= MAX_SESSIONS && sessions[n].utilisee) ? &sessions[n] : NULL;
}

static void vider(session_t *s)
{
    for (int i = 0; i < s->nb; i++)
        for (int c = 0; c < s->g[i].nb; c++) free(s->g[i].champs[c]);
    s->nb = 0;
}

int SGD_ReserverSession(int taille, short *num)
{
    (void)taille;
    for (short n = 1; n <= MAX_SESSIONS; n++)
        if (!sessions[n].utilisee) { sessions[n].utilisee = 1; sessions[n].nb = 0; *num = n; return 0; }
    return 2;
}

int SGD_LibererSession(short num)
{
    session_t *s = session(num);
    if (!s) return 1;
    vider(s);
    s->utilisee = 0;
    return 0;
}

int SGD_AjouterGroupe(short num, short id)
{
    session_t *s = session(num);
    if (!s) return 1;
    if (s->nb == MAX_GROUPES) return 2;
    short occ = 1;
    for (int i = 0; i < s->nb; i++) if (s->g[i].id == id) occ++;
    groupe_t *g = &s->g[s->nb++];
    g->id = id; g->occ = occ; g->nb = 0;
    return 0;
}

/* Adds a field to the last group added. */
int SGD_AjouterChamp(short num, const char *valeur)
{
    session_t *s = session(num);
    if (!s) return 1;
    if (s->nb == 0 || s->g[s->nb - 1].nb == MAX_CHAMPS) return 3;
    groupe_t *g = &s->g[s->nb - 1];
    g->champs[g->nb++] = strdup(valeur ? valeur : "");
    return 0;
}

static groupe_t *trouver(session_t *s, short id, short occ, int *pos)
{
    for (int i = 0; i < s->nb; i++)
        if (s->g[i].id == id && s->g[i].occ == occ) { if (pos) *pos = i; return &s->g[i]; }
    return NULL;
}

int SGD_LireChamp(short num, short id, short occ, short champ, char *valeur, int *taille)
{
    session_t *s = session(num);
    if (!s) return 1;
    groupe_t *g = trouver(s, id, occ, NULL);
    if (!g || champ < 1 || champ > g->nb) return 3;
    size_t n = strlen(g->champs[champ - 1]);
    if ((int)n + 1 > *taille) return 4;
    memcpy(valeur, g->champs[champ - 1], n + 1);
    return 0;
}

/* The group that follows (id, occ) in the session; (0, 0) asks for the first one. */
int SGD_LireGroupeSuivant(short num, short id, short occ, short *idSuivant, short *occSuivant)
{
    session_t *s = session(num);
    if (!s) return 1;
    int pos = -1;
    if (id != 0 && !trouver(s, id, occ, &pos)) return 3;
    if (pos + 1 >= s->nb) { *idSuivant = 0; *occSuivant = 0; return 3; }
    *idSuivant = s->g[pos + 1].id;
    *occSuivant = s->g[pos + 1].occ;
    return 0;
}

int SSV_InitLIB(void) { return 0; }
short SRT_InitLIB(void) { return 0; }
short STS_InitLIB(void) { return 0; }

/* Group 3600: the version of the rules referential. */
int SRT_LireVersion_S(short num)
{
    if (SGD_AjouterGroupe(num, 3600) != 0) return 1;
    SGD_AjouterChamp(num, "SRT stand-in 1.0");
    return 0;
}

static const char *dossier(void)
{
    const char *d = getenv("CARTES_TEST");
    return (d && *d) ? d : "stubs/cartes";
}

static FILE *ouvrir(const char *carte)
{
    char chemin[1024];
    snprintf(chemin, sizeof chemin, "%s/%s", dossier(), carte);
    return fopen(chemin, "r");
}

/* The value of KEY= in a card, or NULL. */
static char *valeur(const char *carte, const char *cle, char *sortie, size_t taille)
{
    char ligne[1024];
    size_t n = strlen(cle);
    FILE *f = ouvrir(carte);
    if (!f) return NULL;
    char *trouve = NULL;
    while (!trouve && fgets(ligne, sizeof ligne, f)) {
        ligne[strcspn(ligne, "\r\n")] = 0;
        if (strncmp(ligne, cle, n) == 0 && ligne[n] == '=') {
            snprintf(sortie, taille, "%s", ligne + n + 1);
            trouve = sortie;
        }
    }
    fclose(f);
    return trouve;
}

/* Copies the GROUPEn lines of a card whose number is in [min, max] into the session. */
static void copier(short num, const char *carte, int min, int max)
{
    char ligne[1024];
    FILE *f = ouvrir(carte);
    if (!f) return;
    while (fgets(ligne, sizeof ligne, f)) {
        ligne[strcspn(ligne, "\r\n")] = 0;
        if (strncmp(ligne, "GROUPE", 6) != 0) continue;
        char *egal = strchr(ligne, '=');
        if (!egal) continue;
        *egal = 0;
        int id = atoi(ligne + 6);
        if (id < min || id > max) continue;
        SGD_AjouterGroupe(num, (short)id);
        char *champ = egal + 1, *fin;
        do {
            fin = strchr(champ, ';');
            if (fin) *fin = 0;
            SGD_AjouterChamp(num, champ);
            champ = fin ? fin + 1 : NULL;
        } while (champ && *champ);
    }
    fclose(f);
}

/* 0 when the code (or, when empty, the keypad's: CODE_PORTEUR_CPS) is the CPS card's. */
static int verifier_code(const char *code)
{
    char pin[64];
    if (!code || !*code) code = getenv("CODE_PORTEUR_CPS");
    if (!valeur("cps.txt", "PIN", pin, sizeof pin)) return 61441;
    return (code && strcmp(code, pin) == 0) ? 0 : 61443;
}

int SIS_LireCartePS(const char *ressPS, const char *ressLecteur, const char *code, short num)
{
    (void)ressPS; (void)ressLecteur;
    if (!session(num)) return 1;
    int rc = verifier_code(code);
    if (rc != 0) return rc;
    copier(num, "cps.txt", 1, 2);
    return 0;
}

int SIS_LireDroitsVitale(const char *ressPS, const char *ressLecteur, const char *code, const char *date, short num)
{
    (void)ressPS; (void)ressLecteur; (void)date;
    char serie[64];
    if (!session(num)) return 1;
    if (!valeur("vitale.txt", "SERIE", serie, sizeof serie)) return 61457;
    int rc = verifier_code(code);
    copier(num, "vitale.txt", 101, rc == 0 ? 199 : 104);
    return rc;
}
