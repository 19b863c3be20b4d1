/*
 * Stand-in for the Windows calls VelraRo declares: kernel32 (INI files, Windows folder),
 * user32 (the host program's window procedure). It is not Windows.
 * INI files are read and written for real; '\' in their paths is taken as '/'.
 * CallWindowProcA does the host's part of the document handshake: the forms write
 * [RESULTAT] TITRE= into their INI file and wait for FICHIER= to change from OFF; the stand-in
 * answers with the path of the document to write, <INI folder>/<title>.pdf.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define MAX_LIGNES 2048
#define LONGUEUR 1024

static char dernier_ini[LONGUEUR];   /* last INI file given a [RESULTAT] entry */

static void chemin_unix(const char *chemin, char *sortie)
{
    snprintf(sortie, LONGUEUR, "%s", chemin);
    for (char *p = sortie; *p; p++) if (*p == '\\') *p = '/';
}

static int lire_lignes(const char *fichier, char lignes[][LONGUEUR])
{
    char chemin[LONGUEUR];
    chemin_unix(fichier, chemin);
    FILE *f = fopen(chemin, "r");
    int n = 0;
    if (!f) return 0;
    while (n < MAX_LIGNES && fgets(lignes[n], LONGUEUR, f)) {
        lignes[n][strcspn(lignes[n], "\r\n")] = 0;
        n++;
    }
    fclose(f);
    return n;
}

static int est_section(const char *ligne, const char *section)
{
    size_t n = strlen(section);
    return ligne[0] == '[' && strncasecmp(ligne + 1, section, n) == 0 && ligne[n + 1] == ']';
}

static int est_cle(const char *ligne, const char *cle)
{
    size_t n = strlen(cle);
    if (strncasecmp(ligne, cle, n) != 0) return 0;
    const char *p = ligne + n;
    while (*p == ' ') p++;
    return *p == '=';
}

/* The value of section/key, or NULL. */
static const char *chercher(char lignes[][LONGUEUR], int n, const char *section, const char *cle)
{
    int dedans = 0;
    for (int i = 0; i < n; i++) {
        if (lignes[i][0] == '[') dedans = est_section(lignes[i], section);
        else if (dedans && est_cle(lignes[i], cle)) {
            const char *v = strchr(lignes[i], '=') + 1;
            while (*v == ' ') v++;
            return v;
        }
    }
    return NULL;
}

static char (*tampon(void))[LONGUEUR]
{
    static char lignes[MAX_LIGNES][LONGUEUR];
    return lignes;
}

unsigned int GetPrivateProfileStringA(const char *section, const char *cle, const char *defaut,
                                      char *retour, unsigned int taille, const char *fichier)
{
    char (*lignes)[LONGUEUR] = tampon();
    int n = lire_lignes(fichier, lignes);
    const char *v = chercher(lignes, n, section, cle);
    if (!v) v = defaut ? defaut : "";
    if (taille == 0) return 0;
    size_t l = strlen(v);
    if (l > taille - 1) l = taille - 1;
    memcpy(retour, v, l);
    retour[l] = 0;
    return (unsigned int)l;
}

/* Sets section/key to valeur (a NULL value removes the key), creating file and section. */
int WritePrivateProfileStringA(const char *section, const char *cle, const char *valeur, const char *fichier)
{
    char (*lignes)[LONGUEUR] = tampon();
    char chemin[LONGUEUR];
    int n = lire_lignes(fichier, lignes), dedans = 0, fin_section = -1, trouve = -1;
    for (int i = 0; i < n; i++) {
        if (lignes[i][0] == '[') {
            if (dedans) break;
            dedans = est_section(lignes[i], section);
            if (dedans) fin_section = i + 1;
        } else if (dedans) {
            if (lignes[i][0]) fin_section = i + 1;
            if (cle && est_cle(lignes[i], cle)) { trouve = i; break; }
        }
    }
    if (strcasecmp(section, "RESULTAT") == 0) snprintf(dernier_ini, LONGUEUR, "%s", fichier);
    chemin_unix(fichier, chemin);
    FILE *f = fopen(chemin, "w");
    if (!f) return 0;
    for (int i = 0; i < n; i++) {
        if (i == trouve) {
            if (valeur) fprintf(f, "%s=%s\n", cle, valeur);
            continue;
        }
        if (i == fin_section && trouve < 0 && cle && valeur) fprintf(f, "%s=%s\n", cle, valeur);
        fprintf(f, "%s\n", lignes[i]);
    }
    if (fin_section == n && trouve < 0 && cle && valeur) fprintf(f, "%s=%s\n", cle, valeur);
    if (fin_section < 0 && cle && valeur) fprintf(f, "[%s]\n%s=%s\n", section, cle, valeur);
    fclose(f);
    return 1;
}

unsigned int GetWindowsDirectoryA(char *retour, unsigned int taille)
{
    const char *d = getenv("WINDIR");
    if (!d) d = "/etc";
    snprintf(retour, taille, "%s", d);
    return (unsigned int)strlen(retour);
}

/* The host's window procedure: answers the document request the form wrote in its INI file. */
long CallWindowProcA(long procedure, long fenetre, long message, long wparam, long lparam)
{
    char titre[LONGUEUR], fichier[2 * LONGUEUR], dossier_ini[LONGUEUR];
    (void)procedure; (void)fenetre; (void)message; (void)wparam; (void)lparam;
    if (!dernier_ini[0]) return 0;
    GetPrivateProfileStringA("RESULTAT", "TITRE", "document", titre, sizeof titre, dernier_ini);
    for (char *p = titre; *p; p++) if (!isalnum((unsigned char)*p)) *p = '_';
    chemin_unix(dernier_ini, dossier_ini);
    char *barre = strrchr(dossier_ini, '/');
    if (barre) *barre = 0; else strcpy(dossier_ini, ".");
    snprintf(fichier, sizeof fichier, "%s/%s.pdf", dossier_ini, titre);
    WritePrivateProfileStringA("RESULTAT", "FICHIER", fichier, dernier_ini);
    return 1;
}
