''' <summary>
''' Shared glue for the native SESAM-Vitale libraries. The Trace_ helpers share one session and one
''' set of counters, so two claim builds cannot interleave.
''' </summary>
Module GIEAPI

    ''' <summary>
    ''' SGD session number used by every Trace_ helper. Presence_TLA reserves it, and it stays open
    ''' when that function is called with ToLib = 0.
    ''' </summary>
    Public LaSession140 As Short
    ''' <summary>
    ''' Number of fields added to the current group. It is reset to 0 when a group is opened or
    ''' closed, and in the sizing pass it adds one byte per field.
    ''' </summary>
    Public CurChamp As Short
    ''' <summary>
    ''' Running field number printed in the trace files. It grows only in the writing pass and is
    ''' never reset in this module, so numbering continues across groups and claims.
    ''' </summary>
    Public GblChamp As Short
    ''' <summary>
    ''' Nonzero selects the sizing pass. The Trace_ helpers then only add to TailleFSE and never
    ''' touch the session or the trace files. The sizing and writing passes must make the same
    ''' sequence of calls for the computed size to fit.
    ''' </summary>
    Public CalculTaille As Short
    ''' <summary>
    ''' Session buffer size in bytes. The sizing pass accumulates it; in the writing pass every
    ''' refused add grows it by one and resizes the buffer.
    ''' </summary>
    Public TailleFSE As Int32

#Region "Déclaration des fonctions"
    '********************************************************
    'Déclaration des fonctions utilisées par la librairie

    '************************************************
    '      Librairie Session SGD (API ET API)
    '************************************************

    Public Declare Function SGD_ReserverSession Lib "SGDW32.DLL" (ByVal Taille As Int32, ByRef NumSession As Short) As Int32
    'Demande la réservation du nombre de session relatif à la taille du buffer passé en paramètre
    ' Taille : Taille du buffer de la session en octets - Nombre de session en retour
    'SGD_ReserverSession = 0 si session trouvée
    'SGD_ReserverSession = 1 Erreur
    Public Declare Function SGD_RedimensionnerBuffer Lib "SGDW32.DLL" (ByVal NumSession As Short, ByVal NouvelleTaille As Int32) As Int32
    'Redimensionne le buffer de la session montée avec la réservation du buffer en paramètre
    'Valeur de retour  0  si modification réussie
    '                  1  si erreur
    Public Declare Function SGD_LibererSession Lib "SGDW32.DLL" (ByVal NumSession As Short) As Int32
    'Libère la session demandé
    ' SGD_LibererSession = CodeRetour R   si OK 0 = ret non récupérabe
    ' SGD_LibererSession = 1   si erreur
    Public Declare Function SGD_LireChamp Lib "SGDW32.DLL" (ByVal NumSession As Short, ByVal idGroupe As Short, ByVal OccurenceGroupe As Short, ByVal NumChamp As Short, ByVal ValeurChamp As String, ByRef pTailleMax As Int32) As Int32
    'Lit le champ demandé dans la session demandée
    '  NumSession : Numéro de la session courante
    '  idGroupe   :id du noeud du groupe 
    ' OccurenceGroupe : valeur positif , récupère l'occurrence du groupe considéré , valeur négatif ,récupère la dernière occurrence   du groupe considéré
    '   NumChamp  : Numéro de champ
    '   ValeurChamp : Retour de la valeur du champ
    '   pTailleMax : Doit être initialisé avec la taille du buffer  valeurChamp ,valeur > 0 , retourne la longueur du champ, 0 Négatif si erreur
    '  0 si exécution OK
    Public Declare Function SGD_LireChampFichier Lib "SGDW32.DLL" (ByVal NumSession As Short, ByVal idGroupe As Short, ByVal OccurenceGroupe As Short, ByVal NumChamp As Short, ByVal NomFichier As String) As Int32
    'Lit le champ demandé et le met dans le fichier
    '  NumSession : Numéro de la session courante
    '  idGroupe   :id du noeud du groupe 
    '  OccurenceGroupe : valeur positif , récupère l'occurrence du groupe considéré , valeur négatif ,récupère la dernière occurrence   du groupe considéré
    '  NumChamp  : Numéro de champ
    '  NomFichier : Nom du fichier
    '  0 si exécution OK
    Public Declare Function SGD_LireGroupeSuivant Lib "SGDW32.DLL" (ByVal NumSession As Short, ByVal idGroupCourant As Short, ByVal OccurGroupCourant As Short, ByRef IdGroupSuivant As Short, ByRef OccurGroupSuivant As Short) As Int32
    'Lit le XPATH suivant
    ' NumSession : Numéro de la session courante

    ' idGroupCourant : identifiant courant du groupe , = 0 pour lire du debut sinon,identifiant courant du groupe
    ' OccurGroupCourant : Occurence = 0  valeur positif pour avoir le Noeud ,
    ' negatif pour avoir le dernier noeud de   l'occurrence considéré

    ' IdGroupSuivant: Identifiant du XPATH lu
    '  OccurGroupSuivant : occurrence du XPATH lu


    Public Declare Function SGD_AjouterGroupe Lib "SGDW32.DLL" (ByVal NumSession As Short, ByVal Groupe As Short) As Int32
    'Ajoute un groupe dans le buffer
    '  NumSession : Numéro de la session courante
    '  Groupe : le Groupe de traitement de la couche application
    '  0 si exécution OK
    Public Declare Function SGD_AjouterChamp Lib "SGDW32.DLL" (ByVal NumSession As Short, ByVal CHAMP As String) As Int32
    'Ajoute un champ String Ascii dans le buffer
    '  NumSession : Numéro de la session courante
    '  ValeurChamp : la valeur du de //des champs à insérer
    '  0 si exécution OK

    Public Declare Function SGD_AjouterChampBin Lib "SGDW32.DLL" (ByVal NumSession As Short, ByVal ValeurChamp As String, ByVal Taille As Int32) As Int32
    'Ajoute un champ Achaine binaire dans le buffer
    '  NumSession : Numéro de la session courante
    '  ValeurChamp : la valeur du de //des champs à insérer
    '  Taille : Longueur du champ
    '  0 si exécution OK
    Public Declare Function SGD_AjouterChampFichier Lib "SGDW32.DLL" (ByVal NumSession As Short, ByVal NomFichier As String) As Int32
    'Ajoute un champ à partir d'un  fichier dans le buffer
    '  NumSession : Numéro de la session courante
    '  NomFichier : Nom du fichier
    '  0 si exécution OK

    '****************************************
    ' Sous Programme Sesam Vitale (API ET API)
    '       SSVW32.DLL et SSVW32 suivant le mode
    '****************************************

    Public Declare Function SSV_InitLIB Lib "SSVW32.DLL" () As Int32
    'Initialise la librairie de services Sésam Vitale avant tout premier appel d’une fonction SIS
    'Le code retour passe à 0 si :
    'l’initialisation de la structure de contrôle et des services Sésam Vitale est correcte,
    'les services Sésam Vitale (SIS_Init) sont correctement initialisés,
    'le pilote Sésam Vitale MODULE_SV (qu’il est obligatoire de charger avec le service SIS_ChargerAppli au moins une fois avant toute demande de transaction) est correctement initialisé,
    'Le code retour passe à 1 si :
    'un problème dans l’initialisation des services Sésam Vitale,
    'un problème dans l’initialisation du pilote de site MODULE_SV (trace erreur DEBUG.TXT),
    'un problème de communication avec la couche de service de trace (trace erreur LOG.TXT),
    'Le code retour passe à 2 ou 3 si :
    'Absence ou altération de composants
    'problème lecteur ou problème carte
    'Le code retour passe à 17 si :
    'problème de RESERVER ou LIBERER (initialisation des structures ou mauvaise fermeture des appels)
    'toutes autres causes (fin de vie du TS/kit, erreur interne à Sesam, erreur impromptue sur le client lourd…)
    'BONNE ET MAUVAISE PRATIQUE
    'Mauvaise pratique : appel systématique et par sécurité en début de traitement d’un GIE
    'Bonne pratique : test à solder logique et UNE seule fois
    'à l’initialisation de votre application, afin de tester l’installation des composants clients Sésam Vitale
    'à l’installation de votre application chez votre client
    'en cas de dysfonctionnement émergé de la couche de trace ou du module DEBUG pour une nouvelle initialisation du 'système.
    'SSV_InitLIB = 0   si OK
    'SSV_InitLIB <> 0  si erreur
    Public Declare Function SSV_TermLIB Lib "SSVW32.DLL" () As Int32
    'Libère la librairie de services Sésam Vitale après le dernier appel d’une fonction SIS
    'BONNE PRATIQUE
    'Appel à la fermeture de votre logiciel par exemple. Il est indispensable d’appeler cette fonction pour libérer les 'composants Sésam Vitale présents en mémoire.
    'SSV_TermLIB = 0   si OK
    'SSV_TermLIB <> 0 si erreur
    Public Declare Function SIS_LireConfig Lib "SSVW32.DLL" (ByVal NumeroSession As Short) As Int32
    'Lit le fichier de configuration galss.ini
    'et stocke les données dans la session considérée
    ' NumeroSession = 0  si OK
    ' NumeroSession <> 0  si erreur
    Public Declare Function SIS_LireCartePS Lib "SSVW32.DLL" (ByVal NomRessourcePS As String, ByVal NomRessourceLecteur As String, ByVal CodePorteurPS As String, ByVal NumeroSession As Short) As Int32
    'Effectue une lecture des informations de la carte CPS
    'NumeroSession = 0 si OK
    'NumeroSession = <> 0 si erreur
    Public Declare Function SIS_LireDroitsVitale Lib "SSVW32.DLL" (ByVal NomRessourcePS As String, ByVal NomRessourceLecteur As String, ByVal CodePorteurPS As String, ByVal DateConsultation As String, ByVal NumeroSession As Short) As Int32
    'Lit les droits assurés/bénéficiaires et les stockent dans la session considérée
    'Voir la fonction « SIS_LireVITALE » pour la description des paramètres
    '0   si OK
    'Sinon une erreur est déclarée par le module
    Public Declare Function SIS_LireDateLecteur Lib "SSVW32.DLL" (ByVal NomRessourceLecteur As String, ByVal DateHeure As String) As Int32
    'Lit la date/heure du lecteur Sésam Vitale dans un format AAAAMMJJHHMM
    'NomRessourceLecteur   (entrée)    : chaîne de caractères terminée par ‘\0’ identifiant la ressource lecteur.
    'DateHeure (sortie)   : chaîne de caractères terminée par '\0' de longueur exacte 13 contenant la date/heure lue sous format AAAAMMJJHHMM, plus le caractère '\0'.
    'SIS_LireDateLecteur = 0   si OK
    'SIS_LireDateLecteur <> 0 si erreur
    Public Declare Function SIS_MajDateLecteur Lib "SSVW32.DLL" (ByVal NomRessourceLecteur As String, ByVal DateHeure As String) As Int32
    'Met à jour la date sur vitale
    ' NomRessourceLecteur  (entrée) : chaîne de caractères terminée par '\0' identifiant la ressource lecteur.
    ' DateHeure (entrée)  : chaîne de caractères terminée par '\0' de longueur exacte 13 contenant la date/heure lire sous format AAAAMMJJHHMM, plus le caractère '\0'.
    ' 0 si exécution OK 
    ' <> 0 si erreur
    Public Declare Function SIS_ChargerAppli Lib "SSVW32.DLL" (ByVal NomRessourceLecteur As String, ByVal NumSession As Short) As Int32
    'Charge les applications
    'NomRessourceLecteur (entrée) : chaîne de caractères terminée par ‘\0’ identifiant la ressource lecteur.
    'NumSession (entrée) : numéro de session retourné par la fonction SGD_LireConfig
    'SIS_ChargerAppli = 0   si OK
    'SIS_ChargerAppli <> 0 si erreur
    Public Declare Function SIS_FormaterFactures Lib "SSVW32.DLL" (ByVal NomRessourcePS As String, ByVal NomRessourceLecteur As String, ByVal CodePorteurPS As String, ByVal FactureACreer As Byte, ByVal ModeSecur As Byte, ByVal NumeroSession As Short) As Int32
    'Formate le paquet aller d’un 1x2
    '0   si OK
    '<> 0 si erreur
    Public Declare Function SIS_SecuriserFacture Lib "SSVW32.DLL" (ByVal NomRessourcePS As String, ByVal NomRessourceLecteur As String, ByVal CodePorteurPS As String, ByVal NumSituationLog As Byte, ByVal NumFacturation As String, ByVal NumeroSession As Short) As Int32
    'Extrait du 1x2 les données relatives à la télésignature, signe phase 1 puis exporte
    'L’Appel de cette fonction est optionnel.
    'Aucun appel n’est obligatoire.
    '0 si exécution OK
    Public Declare Function SIS_FormaterLot Lib "SSVW32.DLL" (ByVal NomRessourcePS As String, ByVal NomRessourceLecteur As String, ByVal CodePorteurPS As String, ByVal NumeroSession As Short) As Int32
    '' Formate le paquet aller d’un lot de 1x2
    'NomRessourcePS (entrée) : chaîne de caractères terminée par ‘\0’ identifiant la ressource PS.
    'NomRessourceLecteur (entrée) : chaîne de caractères terminée par ‘\0’ identifiant la ressource lecteur.
    'CodePorteurPS (entrée/facultative) : chaîne de caractères terminée par ‘\0’ contenant le code porteur de la carte CPS.
    ' NumeroSession (entrée) : numéro de session retourné par la fonction SGD_ReserverSession
    ' SIS_FormaterLot = 0   si OK
    'SIS_FormaterLot <> 0 si erreur
    Public Declare Function SIS_FormaterFichier Lib "SSVW32.DLL" (ByVal NumeroSession As Short) As Int32
    'Formater un fichier d'echange
    '0   si OK
    '<> 0 si erreur
    Public Declare Function SIS_TraduireARL Lib "SSVW32.DLL" (ByVal NumeroSession As Short) As Int32
    'Traduit les Acquis de réception
    '0   si OK
    '<> 0 si erreur
    'SIS_TraduireARL = 0   si OK   
    'SIS_TraduireARL <> 0 si erreur
    Public Declare Function SIS_IdentifierTLA Lib "SSVW32.DLL" (ByVal NomRessourceLecteur As String, ByVal pcNumVersionCDC As String, ByVal NumeroSession As Short) As Int32
    'Identifie les données stockées dans la carte vitale 
    'NomRessourceLecteur (entrée) : chaîne de caractères terminée par ‘\0’ identifiant la ressource lecteur.
    'pcNumVersionCDC (entrée/facultative) : chaîne de caractères terminée par ‘\0’ contenant la version du CDC.
    'Les deux valeurs possibles sont les suivantes :
    '"SV130100\0"
    '"SV140100\0
    'NumeroSession (entrée) : numéro de session retourné par la fonction SGD_ReserverSession
    'SIS_IdentifierTLA = 0   si OK
    'SIS_IdentifierTLA <> 0 si erreur
    'Le retour de cette fonction via la session SGD peut être exploité en dehors du processus de facturation
    'par l’émetteur. Cette exploitation sort du périmètre de cette documentation.
    Public Declare Function SIS_ChargerFacturesPdT Lib "SSVW32.DLL" (ByVal NomRessourceLecteur As String, ByVal pcNumFact As String, ByVal NumeroSession As Short) As Int32
    'Effectue des décharges Sésam Vitale « sur une autre feuille de soins »
    'NomRessourceLecteur (entrée) : chaîne de caractères terminée par ‘\0’ identifiant la ressource lecteur.
    'pcNumFact (facultative/ entrée + sortie pour les détails) : chaîne de caractères terminée par '\0' contenant le numéro de facturation.
    'NumSession (entrée) : numéro de session retourné par la fonction SGD_ReserverSession
    'SIS_ChargerFacturesPdT = 0   si OK
    'SIS_ChargerFacturesPdT <> 0 si erreur
    Public Declare Function SIS_DechargerFSEPdT Lib "SSVW32.DLL" (ByVal NomRessourcePS As String, ByVal NomRessourceLecteur As String, ByVal CodePorteurPS As String, ByVal pcNumFact As String, ByVal NumeroSession As Short) As Int32
    'Décharge la FSE Prêt à facturer dans la carte optionnelle.
    'NumSession (entrée) : numéro de session retourné par la fonction SGD_ReserverSession
    Public Declare Function SIS_DechargerFSETLA Lib "SSVW32.DLL" (ByVal NomRessourcePS As String, ByVal NomRessourceLecteur As String, ByVal CodePorteurPS As String, ByVal pcNumFact As String, ByVal NumeroSession As Short) As Int32
    'Décharge une FSE sippée dans la carte Sésam Vitale et/ou optionnelle.
    'NomRessourceLecteur (entrée) : chaîne de caractères terminée par ‘\0’ identifiant la ressource lecteur.
    'pcNumFact (entrée/obligatoire) : chaîne de caractères terminée par '\0' contenant le numéro de la facture à décharger.
    'NumSession (entrée) : numéro de session retourné par la fonction SGD_ReserverSession
    'SIS_DechargerFSETLA = 0   si OK
    'SIS_DechargerFSETLA <> 0 si erreur
    Public Declare Function SIS_DechargerBeneficiaires Lib "SSVW32.DLL" (ByVal NomRessourcePS As String, ByVal NomRessourceLecteur As String, ByVal CodePorteurPS As String, ByVal pcNumFact As String, ByVal NumeroSession As Short) As Int32
    'Permet de recharger les droits bénéficiaires dans la session SGD suite au dépôt d’une FSE électronique dans la carte Vitale.
    'NumSession (entrée) : numéro de session retourné par la fonction SGD_ReserverSession
    'SIS_DechargerBeneficiaires = 0   si OK
    'SIS_DechargerBeneficiaires <> 0 si erreur
    Public Declare Function SIS_EffacerTLA Lib "SSVW32.DLL" (ByVal NomRessourcePS As String, ByVal NomRessourceLecteur As String, ByVal CodePorteurPS As String, ByVal pcNumFact As String, ByVal pcTypeDonnee As String) As Int32
    'Effacer un élément LOG sur carte Vitale
    'NomRessourceLecteur (entrée) : chaîne de caractères terminée par ‘\0’ identifiant la ressource lecteur.
    'pcNumFact (entrée) :    chaîne de caractères terminée par '\0' contenant le numéro de la facture à décharger.
    ' NumSession  (entrée) :   numéro de session retourné par la fonction SGD_ReserverSession
    'SIS_EffacerTLA = 0 si OK
    'SIS_EffacerTLA <> 0 si erreur
    Public Declare Function SIS_TraduireFSE Lib "SSVW32.DLL" (ByVal NumeroSession As Short) As Int32
    'Traduit une feuille de soin electronique
    'Numéro de session (entrée): numéro de session SGD fourni par la fonction SGD_ReserverSession
    'SIS_TraduireFSE = 0   si OK
    'SIS_TraduireFSE <> 0 si erreur
    '*******************************************
    '   Sous Programmes Service de référentiel Senegee (API)
    '******************************************
    Public Declare Function SRT_InitLIB Lib "SRTW32.DLL" () As Short
    'Avant tout premier appel d’une fonction des services de référentiel Senegee (RST), la fonction SRT_InitLIB doit être 'appelée afin d’initialiser les services RST.
    'SRT_InitLIB = 0 si OK
    'SRT_InitLIB <> 0  si erreur
    Public Declare Function SRT_TermLIB Lib "SRTW32.DLL" () As Int32
    ' Après le dernier appel d’une fonction des services de référentiels Senegee (RST), il convient d’appeler la 'fonction SRT_TermLIB accessible.
    'SRT_TermLIB = 0  si OK
    'SRT_TermLIB <> 0  si erreur
    Public Declare Function SRT_InitTrace Lib "SRTW32.DLL" (ByVal NomFichier As String, ByVal ModeOuverture As String, ByVal Module_Renamed As Int32, ByVal Profondeur As Byte) As Int32
    'Activation de la trace des services de référentiels (RST)
    Public Declare Function SRT_LireVersion_S Lib "SRTW32.DLL" (ByVal NumSession As Short) As Int32
    'Cette fonction remplit un bloc FICHIER_CONF du SGD.
    'SRT_LireVersion_S = 0   si OK
    'SRT_LireVersion_S <> 0 si erreur
    Public Declare Function SRT_RechercherParMotCle_S Lib "SRTW32.DLL" (ByVal MotCle As String, ByVal CadreRecherche As Int32, ByVal NumSession As Short) As Int32
    'Cette fonction remplit un bloc BLOC_INFOSREF du SGD.
    'SRT_RechercherParMotCle_S = 0   si OK
    'SRT_RechercherParMotCle_S <> 0 si erreur
    Public Declare Function SRT_RechercherParFiltre_S Lib "SRTW32.DLL" (ByVal Filtre As String, ByVal NumSession As Short) As Int32
    'Cette fonction remplit un bloc BLOC_INFOSREF du SGD.
    'SRT_RechercherParFiltre_S = 0   si OK
    'SRT_RechercherParFiltre_S <> 0 si erreur
    Public Declare Function SRT_ConsulterDonnee_S Lib "SRTW32.DLL" (ByVal Identifiant As String, ByVal DateRef As String, ByVal NumSession As Short) As Int32
    ' Cette fonction remplit un bloc BLOC_CHARGE_MEMOIRE du SGD.
    'SRT_ConsulterDonnee_S = 0    si OK
    'SRT_ConsulterDonnee_S <> 0  si erreur
    Public Declare Function SRT_ModifierDonnee_S Lib "SRTW32.DLL" (ByVal Identifiant As String, ByVal DateEffet As String, ByVal NumSession As Short) As Int32
    'SRT_ModifierDonnee_S = 0   si OK
    'SRT_ModifierDonnee_S <> 0  si erreur
    Public Declare Function SRT_AnnulerModification_S Lib "SRTW32.DLL" (ByVal Identifiant As String, ByVal NumSession As Short) As Int32
    'SRT_AnnulerModification_S = 0  si  OK
    'SRT_AnnulerModification_S <> 0  si erreur
    Public Declare Function SRT_ControlerDonnees_S Lib "SRTW32.DLL" (ByVal Identifiant As String, ByVal DateRef As String, ByVal NumSession As Short, ByRef Result As Byte) As Int32
    'Result:
    '  0 -> donnee invalide
    '  1 -> donnee valide
    'SRT_ControlerDonnees_S = 0  si OK
    'SRT_ControlerDonnees_S <> 0  si erreur
    Public Declare Function SRT_AppliquerRegle_S Lib "SRTW32.DLL" (ByVal Identifiant As String, ByVal NumSession As Short) As Int32
    ' Cette fonction remplit un bloc BLOC_CHARGE_MEMOIRE du SGD.
    'SRT_AppliquerRegle_S = 0  si OK
    'SRT_AppliquerRegle_S <> 0 si erreur
    Public Declare Function SRT_ControleComplet_S Lib "SRTW32.DLL" (ByVal NumSession As Short) As Int32
    ' Cette fonction remplit un bloc BLOC_CHARGE_MEMOIRE du SGD.
    'SRT_ControleComplet_S = 0  si OK
    'SRT_ControleComplet_S <> 0  si erreur
    Public Declare Function SRT_SauvegarderReferentiel Lib "SRTW32.DLL" (ByVal Comment As String) As Int32
    'Sauvegarde le référentiel
    ''Comment (entrée) : chaîne terminée par '\0', contenant un commentaire associé à la version du référentiel qui vient
    'd’être sauvegardé. Ce commentaire est inscrit dans le fichier HISTORY.TXT automatiquement créé par cette fonction.
    'SRT_SauvegarderReferentiels = 0  si OK
    'SRT_SauvegarderReferentiels <> 0 si erreur

    '*******************************************
    '   Sous Programmes Service de tarification (STS)
    '******************************************
    Public Declare Function STS_InitLIB Lib "STSW32.DLL" () As Short
    'Initialise les services de tarification
    Public Declare Function STS_LireVersion_S Lib "STSW32.DLL" (ByVal NumSession As Short) As Int32
    'Lit la version des services de tarification
    Public Declare Function STS_InitTrace Lib "STSW32.DLL" (ByVal NomFichier As String, ByVal ModeOuverture As String, ByVal Module_Renamed As Int32, ByVal Profondeur As Byte) As Int32
    'Activation de la trace des services de tarification
    Public Declare Function STS_Assistance_S Lib "STSW32.DLL" (ByVal MotifAppel As Byte, ByVal PorteeAppel As Short, ByVal NumSession As Short) As Int32
    'Assistance à la saisie de la facture
    Public Declare Function STS_Tarification_S Lib "STSW32.DLL" (ByVal MotifAppel As Byte, ByVal NumSession As Short) As Int32
    'Tarification de la facture

    '*******************************************
    '   Sous Programmes SIS (mode buffer)
    '******************************************
    Public Declare Function SIS_ReserverBuffer Lib "SISW32" (ByVal Taille As Int32) As Int32
    ''' <summary>
    ''' These SISW32 entries act on one implicit buffer, so unlike the SGD calls they take no
    ''' session number.
    ''' </summary>
    Public Declare Function SIS_LibererBuffer Lib "SISW32" () As Int32
    Public Declare Function SIS_RedimensionnerBuffer Lib "SISW32" (ByVal NouvelleTaille As Int32) As Int32
    Public Declare Function SIS_AjouterGroupe Lib "SISW32" (ByVal idGroupe As Short) As Int32
    Public Declare Function SIS_AjouterChamp Lib "SISW32" (ByVal CHAMP As String) As Int32
    Public Declare Function SIS_AjouterChampBin Lib "SISW32" (ByVal ValeurChamp As String, ByVal Taille As Int32) As Int32
    Public Declare Function SIS_AjouterChampFichier Lib "SISW32" (ByVal NomFichier As String) As Int32
    Public Declare Function SIS_LireVITALE Lib "SISW32" (ByVal NomRessourceLecteur As String) As Int32
    Public Declare Function SIS_LireChamp Lib "SISW32" (ByVal idGroupe As Short, ByVal OccurenceGroupe As Short, ByVal NumChamp As Short, ByVal ValeurChamp As String, ByRef pTailleMax As Int32) As Int32
    Public Declare Function SIS_LireChampBin Lib "SISW32" (ByVal idGroupe As Short, ByVal OccurenceGroupe As Short, ByVal NumChamp As Short, ByVal ValeurChamp As String, ByRef pTailleMax As Int32) As Int32
    Public Declare Function SIS_LireChampFichier Lib "SISW32" (ByVal idGroupe As Short, ByVal OccurenceGroupe As Short, ByVal NumChamp As Short, ByVal NomFichier As String) As Int32
#End Region
    'Fonctions sur carte CPS au retour
    Public Function CadrerCAsur(ByRef ca As String, ByRef Sur As Int16) As String
        ' Left-pads with zeros to Sur characters, so "12345" with Sur = 10 gives "0000012345". An
        ' empty string stays empty, and a longer one is returned unchanged, never cut.
        Dim Ret As String = ca
        Select Case Ret
            Case Is = ""
            Case Else
                If Len(Ret) < Sur Then Ret = New String("0"c, Sur - Len(Ret)) & Ret
        End Select
        CadrerCAsur = Ret
    End Function

    Public Sub VITALEACTIVE_FICHIER(ByRef Mode As Int16, ByRef AFile As String)
        Dim File As Int16 = FreeFile()

        ' Mode 0 loads VITALACTIVE from the file and Mode 1 saves it there. The file holds the
        ' structure's binary layout, so a change to VITALACTIVE's fields changes how an existing
        ' file is read. Any other Mode opens nothing.
        Select Case Mode
            Case 0
                FileOpen(File, AFile, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, Len(VITALACTIVE))
                FileGet(File, VITALACTIVE)
            Case 1
                FileOpen(File, AFile, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, Len(VITALACTIVE))
                FilePut(File, VITALACTIVE)
        End Select
        FileClose(File)
    End Sub
    Public Function STS_Diagbloquant(ByRef CodeDiag As String) As String

        Dim ret As String = ""
        ' Only the last three characters of CodeDiag are matched. Codes not listed give an empty
        ' string.
        Select Case Right(CodeDiag, 3)
            'Aiguillage incorrect ou Absence du code aiguillage STS ou numéro de sécurité complémentaire
            Case "003"
                ret = "Absence du code aiguillage STS ou du n° de complémentaire !"
            Case "004"
                ret = "Le code aiguillage STS est incorrect ou le n° de complémentaire incorrect!"
                'Spécialité non couverte
            Case "317"
                ret = "Spécialité non couverte !"

                'Garantie AMC incorrecte
            Case "406"
                ret = "Garantie AMC en carte incorrecte !"
                ret = ret & vbCrLf & "Vous devez utiliser un autre support pour appliquer le tiers payant AMC !"
                'Service AMC indisponible
            Case "502"
                ret = "Service Tiers Payant indisponible pour l'AMC !"
                ret = ret & vbCrLf & "L'organisme complémentaire n'accepte pas le tiers payant AMC !"
                'Routage TP AMC impossible droits à dispense illisible 
            Case "505"
                ret = "Droits à dispense de frais illisible sur la carte !"
                ret = ret & vbCrLf & "Utiliser un autre support ou bien réaliser une FSE hors tiers payant AMC !"
                'Tarification AMC impossible
            Case "511"
                ret = "Tarification AMC impossible !"
                ret = ret & vbCrLf & "La valeur du code aiguillage STS est incorrecte !"
                'Tarification AMC impossible
            Case "512"
                ' For 512 the message is built only when field 20 of bConvention is blank. When it
                ' is filled, the result stays empty.
                If Trim(GetSep(bConvention, 20)) = "" Then
                    ret = "Tarification AMC impossible !"
                    ret = ret & vbCrLf & "Veuillez saisir la référence de la Prise En Charge !"
                End If
            Case "516"
                ret = "Tarification AMC impossible : mise à jour des tables conseillée !"
                ret = ret & vbCrLf & "Utiliser un autre support ou bien réaliser une FSE hors tiers payant AMC !"
        End Select
        STS_Diagbloquant = ret
    End Function
    ''' <summary>
    ''' Builds group 1321 and, unless GetAMCinC has been set to -1, group 1330. Each
    ''' Trace_AjouterCaractere call is one positional field, so adding, removing or reordering a
    ''' call on any branch shifts every later field of the group. The routine also changes
    ''' VITALACTIVE (TYPECONTRAT, GestionAMC, NumAdh, ZAMC2, INDICATEURTRT), so a second call with
    ''' the same arguments can take other branches than the first.
    ''' </summary>
    Public Sub RemplirGroupes_1321_1330(ByRef Fic As String, ByRef CadreRemb As String, ByRef IsCMU As Int16, ByRef B109 As String, ByRef DreOnLy As Int16)
        Dim MutuelleDA As String
        Dim CDreSur As Object
        Dim IsOppDre As Int16
        Dim MutAMCDre As String
        Dim NumMutDRE As String
        Dim FacReconnue As String
        Dim LeBAction As String
        Dim LeBActFirst As String
        Dim NomMutAMC, DramcPC As String
        Dim FrmStructure As Object
        Dim GetAMCinC As Int16 = 0
        'Initialisation des groupes, l'option <Indicateur de Traitement> est faite par alimentation da cette zone 
        'par spécialité 00 (régime général ) et EG
        '1321 (Groupe) Bénéficiaire
        'AMC en carte faire un motageexclusif ZB109=NO
        '1330 lignes de Prescriptions

        VITALACTIVE.ZB109 = B109
        ' Because this runs before the blank test below, a "NO" contract type also ends up as
        ' "89". Any blank contract type is sent as "89".
        If New String(VITALACTIVE.TYPECONTRAT) = "NO" Then VITALACTIVE.TYPECONTRAT = ""
        If Trim(New String(VITALACTIVE.TYPECONTRAT)) = "" Then VITALACTIVE.TYPECONTRAT = "89"
        'Le Groupe 1321 est ajouté systématiquement
        Trace_AjouterGroupe(Fic, 1321)
        ' CDreSur holds a Boolean, True only when field 1 of bConvention is "AME".
        CDreSur = GetSep(bConvention, 1) = "AME"
        ' PieceAMC is saved here because the MutuelleDA branch may set it to "3" while ZAMC2 is
        ' built. It is restored after the ZAMC2 fields, so the later tests and the caller see the
        ' original value.
        LeBActFirst = New String(SVSRT.g1440.PieceAMC)
        If CDreSur Then
            IsOppDre = 0
            MutuelleDA = ""
            'Voir si c'est un mutualiste avec un DRE sur la Vitale
            Trace_AjouterCaractere(Fic, Trim(New String(VITALACTIVE.TYPECONTRAT)))
            Trace_AjouterCaractere(Fic, Trim(New String(VITALACTIVE.NUMMUTUELLE)))
        Else
            'Chercher si une mutuelle soins Hosp est trouvée
            IsOppDre = Val(GetSep(bConvention, 19)) > 0
            MutuelleDA = Trim(GetSep(bConvention, 20))
            ' A nonzero IsCMU, a positive field 19, or a treatment indicator starting with "6"
            ' takes this path. Otherwise an empty contract type and a 10-digit insurer number are
            ' written.
            If IsCMU Or IsOppDre Or Left(New String(VITALACTIVE.INDICATEURTRT), 1) = "6" Then
                If IsOppDre Then
                    ' Forcing GestionAMC to "U" sends the Select below to Case Else and later
                    ' clears the insurer name, domain and routing fields.
                    VITALACTIVE.GestionAMC = "U"
                    VITALACTIVE.TYPECONTRAT = ""
                End If
                Select Case Trim(New String(VITALACTIVE.GestionAMC))
                    Case "S"
                        Trace_AjouterCaractere(Fic, Trim(New String(VITALACTIVE.TYPECONTRAT)))
                        Trace_AjouterCaractere(Fic, Trim(GetSep(B109, 1)))
                        MutAMCDre = Trim(GetSep(B109, 1))
                    Case Else
                        Trace_AjouterCaractere(Fic, Trim(New String(VITALACTIVE.TYPECONTRAT)))
                        ' Ten characters: nine spaces then "M". GetAMCinC = -1 suppresses group
                        ' 1330 and clears NomMutAMC, FacReconnue and DramcPC before they are
                        ' written.
                        Trace_AjouterCaractere(Fic, Space(9) & "M")
                        GetAMCinC = -1
                        MutAMCDre = Space(9) & "M"
                        DramcPC = Trim(GetSep(bConvention, 16))
                        If DramcPC = "" Then DramcPC = Trim(GetSep(B109, 8))
                        NomMutAMC = Trim(GetSep(bConvention, 15))
                        If NomMutAMC = "" Then NomMutAMC = Trim(GetSep(B109, 7))
                        FacReconnue = Trim(GetSep(bConvention, 17))
                        If FacReconnue = "" Then FacReconnue = Trim(GetSep(B109, 9))
                End Select
            Else
                ' An empty field keeps the positions of the following fields when no contract type
                ' is sent.
                Trace_AjouterCaractere(Fic, "")
                If Trim(New String(VITALACTIVE.GestionAMC)) = "U" Then
                    ' Padded to 10 digits; an empty insurer number stays empty.
                    Trace_AjouterCaractere(Fic, CadrerCAsur(Trim(New String(VITALACTIVE.NUMMUTUELLE)), 10))
                Else
                    Trace_AjouterCaractere(Fic, CadrerCAsur(Trim(GetSep(bConvention, 7)), 10))
                End If
                MutAMCDre = Trim(GetSep(bConvention, 7))
                'Mutuelle de facturation du DRE ( si différente celle trouve par l'organisme Social
                'Se reporter au Lexique
            End If
        End If
        ' Only for GestionAMC "S". The member number comes from field 12 of B109, and NumAdh takes
        ' its first 8 characters only when NumAdh is blank. Without that field, the number is
        ' formatted from NumAdh instead.
        If Trim(New String(VITALACTIVE.GestionAMC)) = "S" Then
            NumMutDRE = Trim(GetSep(B109, 12))
            If NumMutDRE <> "" Then
                If Trim(New String(VITALACTIVE.NumAdh)) = "" Then VITALACTIVE.NumAdh = Left(NumMutDRE, 8)
            Else
                If Trim(New String(VITALACTIVE.NumAdh)) <> "" Then NumMutDRE = Format(Trim(New String(VITALACTIVE.NumAdh)), New String("0"c, 15))
            End If
        End If
        ' A zero, non-numeric or unset number is sent as an empty field; Val("ABC") is 0.
        If Val(NumMutDRE) = 0 Then NumMutDRE = ""
        Trace_AjouterCaractere(Fic, UCase(Trim(New String(VITALACTIVE.NumAdh))))

        ' DreOnLy must be 0 or -1. Not is bitwise on Int16, so a value of 1 gives -2 and still
        ' takes this branch.
        If Not DreOnLy Then
            If MutuelleDA <> "" Then
                SVSRT.g1440.PieceAMC = "3"
                Trace_AjouterCaractere(Fic, MutuelleDA)
            Else
                Trace_AjouterCaractere(Fic, " ")
            End If
            ' A fifth field in G1321 overrides the computed ZAMC2.
            If GetSep(G1321, 5) <> "" Then
                Trace_AjouterCaractere(Fic, GetSep(G1321, 5))
                VITALACTIVE.ZAMC2 = GetSep(G1321, 5)
            Else
                ' PieceAMC "3" with CadreRemb "3" gives "3 T1", and with CadreRemb "1" gives "3
                ' H1". Val turns a non-numeric CadreRemb into 0, which gives the H form.
                If Val(CadreRemb) > 2 Then VITALACTIVE.ZAMC2 = Trim(New String(SVSRT.g1440.PieceAMC)) & " T1" Else VITALACTIVE.ZAMC2 = Trim(New String(SVSRT.g1440.PieceAMC)) & " H1"

                If FrmStructure.CDreInit.Value <> 0 Then VITALACTIVE.ZAMC2 = Left(Trim(New String(VITALACTIVE.ZAMC2)), 3) & "6"
                Trace_AjouterCaractere(Fic, Trim(New String(VITALACTIVE.ZAMC2)))
            End If
        Else
            LeBAction = Trim(FrmStructure.BAction(1).Tag)
            Select Case GetSep(LeBAction, 2)
                Case Is = "1"   'Prise en charge souhaitée pour ligne 1 A prendre en compte sur ligne 1*ZAMC avec "2"
                    Trace_AjouterCaractere(Fic, " ")
                    Trace_AjouterCaractere(Fic, Left(GetSep(LeBAction, 3), 3) & "2")
                    VITALACTIVE.ZAMC2 = Left(GetSep(LeBAction, 3), 3) & "2"
                Case Is = "2"
                    Trace_AjouterCaractere(Fic, GetSep(LeBAction, 1) & Space(7))
                    If Val(CadreRemb) > 2 Then
                        Trace_AjouterCaractere(Fic, Trim(New String(SVSRT.g1440.PieceAMC)) & " TA")
                        VITALACTIVE.ZAMC2 = Trim(New String(SVSRT.g1440.PieceAMC)) & " TA"
                    Else
                        Trace_AjouterCaractere(Fic, Trim(New String(SVSRT.g1440.PieceAMC)) & " HA")
                        VITALACTIVE.ZAMC2 = Trim(New String(SVSRT.g1440.PieceAMC)) & " HA"
                    End If
            End Select
        End If
        ' Restores the value saved at the start, undoing the "3" set for MutuelleDA.
        SVSRT.g1440.PieceAMC = LeBActFirst
        Trace_AjouterCaractere(Fic, Trim(GetSep(B109, 2)))
        Trace_AjouterCaractere(Fic, "99")
        ' These branches overwrite whatever the Case Else path above put in NomMutAMC, FacReconnue
        ' and DramcPC. B109 fields 7, 9 and 8 are used only when the cadre is not 3 or 4, PieceAMC
        ' is neither "4" nor "0", and field 11 of bConvention is "0". Otherwise bConvention fields
        ' 15, 17 and 16 are used.
        If CadreRemb = "3" Or CadreRemb = "4" Then
            NomMutAMC = Trim(GetSep(bConvention, 15))
            FacReconnue = Trim(GetSep(bConvention, 17))
            DramcPC = Trim(GetSep(bConvention, 16))
        ElseIf New String(SVSRT.g1440.PieceAMC) = "4" Or New String(SVSRT.g1440.PieceAMC) = "0" Then
            NomMutAMC = Trim(GetSep(bConvention, 15))
            FacReconnue = Trim(GetSep(bConvention, 17))
            DramcPC = Trim(GetSep(bConvention, 16))
        Else
            If Trim(GetSep(bConvention, 11)) = "0" Then
                NomMutAMC = Trim(GetSep(B109, 7))
                FacReconnue = Trim(GetSep(B109, 9))
                DramcPC = Trim(GetSep(B109, 8))
            Else
                NomMutAMC = Trim(GetSep(bConvention, 15))
                FacReconnue = Trim(GetSep(bConvention, 17))
                DramcPC = Trim(GetSep(bConvention, 16))
            End If
        End If

        ' GetAMCinC and IsOppDre hold only 0 or -1, so Or acts as a logical test here.
        If IsOppDre Or GetAMCinC Or Trim(New String(VITALACTIVE.GestionAMC)) = "U" Then
            DramcPC = "" : FacReconnue = "" : NomMutAMC = ""
        Else
            ' Defaults apply only when the fields were not cleared: routing "001", name "RO", and
            ' the domain from SESAM/DOMAINE_DEF in the application ini, or "DRERSS.FR" when the
            ' key is missing.
            If DramcPC = "" Then DramcPC = "001"
            If NomMutAMC = "" Then NomMutAMC = "RO"
            If FacReconnue = "" Then FacReconnue = Lire_Ini("SESAM", "DOMAINE_DEF", "DRERSS.FR", AppIni)
        End If
        Trace_AjouterCaractere(Fic, NomMutAMC)
        Trace_AjouterCaractere(Fic, FacReconnue)
        If (New String(VITALACTIVE.GestionAMC)) = "S" And Trim(New String(VITALACTIVE.INDICATEURTRT)) = "" Then VITALACTIVE.INDICATEURTRT = "00"
        Trace_AjouterCaractere(Fic, Trim(New String(VITALACTIVE.INDICATEURTRT)))
        Trace_AjouterCaractere(Fic, DramcPC)
        Trace_AjouterCaractere(Fic, NumMutDRE)
        Trace_AjouterCaractere(Fic, "")
        Trace_FermerGroupe(Fic)
        ' Group 1330 is written only when GetAMCinC is still 0.
        If Not GetAMCinC Then
            Trace_AjouterGroupe(Fic, 1330)
            ' Field 14 of bConvention overrides the insurer code found above. "AUCUN" from either
            ' source is sent as an empty field.
            If Trim(GetSep(bConvention, 14)) = "" Then
                If MutAMCDre = "AUCUN" Then
                    Trace_AjouterCaractere(Fic, "")
                Else
                    Trace_AjouterCaractere(Fic, MutAMCDre)
                End If
            Else
                LeBAction = Trim(GetSep(bConvention, 14))
                If LeBAction = "AUCUN" Then LeBAction = ""
                Trace_AjouterCaractere(Fic, LeBAction)
            End If
            ' Concatenates "01", the CPS specialty and convention codes, then fields 4 and 5 of
            ' bConvention with no separators. Any "?" or "*" is sent as "X".
            LeBAction = "01" & Trim(New String(CPSACTIVE.CODESPEC)) & Trim(New String(CPSACTIVE.CODECONV)) & Trim(GetSep(bConvention, 4)) & Trim(GetSep(bConvention, 5))
            LeBAction = Replace(LeBAction, "?", "X")
            LeBAction = Replace(LeBAction, "*", "X")
            Trace_AjouterCaractere(Fic, LeBAction)
            Trace_AjouterCaractere(Fic, "")
            Trace_FermerGroupe(Fic)
        End If
    End Sub

    'Traitement erreur de TLA
    Public Sub ErreurTLA_Msg(ByRef Code As Int32, ByRef Fonction As String)
        ' Codes not listed show no message and return silently. Codes up to 2048 (except 16, 64,
        ' 512 and 1024) title the box "Erreur GALSS :" and the others carry the function name.
        ' Format(Code, "0") prints decimal, so &H8001 shows as 32769 and &HF001 as 61441.
        Select Case Code
            Case 1
                MsgBox("Erreur Interne du Gestionnaire d'Accés au Lecteur de Santé Social (GALSS) !" + ControlChars.CrLf + "Il convient de quitter l'application", MsgBoxStyle.Critical, "Erreur GALSS :" + Format(Code, "0"))
            Case 2
                MsgBox("Erreur : le nombre de sessions demandées est trop important par rapport à la mémoire disponible !", MsgBoxStyle.Critical, "Erreur GALSS :" + Format(Code, "0"))
            Case 4, 8
                MsgBox("Erreur : problème d'exclusivité d'accès à la ressource !", MsgBoxStyle.Critical, "Erreur GALSS :" + Format(Code, "0"))
            Case 16
                MsgBox("Erreur : allocation mémoire insuffisante !", MsgBoxStyle.Critical, "Erreur :" + Fonction + Format(Code, "0"))
            Case 64
                MsgBox("Erreur : échange abandonné par le lecteur !" + ControlChars.CrLf + "Il convient de quitter l'application et de redémarrer l'ordinateur !", MsgBoxStyle.Critical, "Erreur :" + Fonction + Format(Code, "0"))
            Case 512, 1024
                MsgBox("Erreur : erreur de protocole d'échange avec le lecteur, vérifier que le lecteur indique 'ATTENTE ORDRE' !" + ControlChars.CrLf + "Il est conseillé d'éteindre le lecteur puis de reessayer !", MsgBoxStyle.Critical, "Erreur :" + Fonction + Format(Code, "0"))
            Case 2048
                MsgBox("Erreur : ouverture de session impossible !" & ControlChars.CrLf & "Assurez-vous qu'aucune application ne fait appel au lecteur !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Format(Code, "0"))

            Case &H8001
                MsgBox("Erreur : fichier de configuration GALSS.INI introuvable !" & ControlChars.CrLf & "Assurez-vous que ce fichier est présent !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Format(Code, "0"))

            Case &H8002
                MsgBox("Erreur : Serveur des fonctions GALSS introuvable !" & ControlChars.CrLf & "Assurez-vous que le fichier <Galsvw32.exe> est présent !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Format(Code, "0"))

            Case &H8003
                MsgBox("Erreur : pb dans le fichier de configuration GALSS.INI (NbCanaux) !" & ControlChars.CrLf & "Assurez-vous que le contenu de ce fichier est correct !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Format(Code, "0"))

            Case &H8004, &H8005
                MsgBox("Erreur : pb dans le fichier de configuration GALSS.INI [CANAL] ou [PROTOCOLE] !" & ControlChars.CrLf & "Assurez-vous que le contenu de ce fichier est correct !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Format(Code, "0"))

            ' Covers the twelve codes 32774 to 32785.
            Case &H8006 To &H8011
                MsgBox("Erreur : pb dans le fichier de configuration GALSS.INI !" & ControlChars.CrLf & "Assurez-vous que le contenu de ce fichier est correct !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Format(Code, "0"))

            Case &H8FFF
                MsgBox("Erreur : pb d'installation des composants SESAM-Vitale !" + ControlChars.CrLf + "Les composants ne sont pas correctement installés !", MsgBoxStyle.Critical, "Erreur :" + Fonction + Format(Code, "0"))

            Case &HF001
                MsgBox("Erreur : la carte CPS est absente !" & ControlChars.CrLf & "Veuillez introduire la carte CPS puis relancer la fonction", MsgBoxStyle.Critical, "Erreur :" & Fonction & Format(Code, "0"))

            Case &HF002
                MsgBox("Erreur : la carte CPS est bloquée !" & ControlChars.CrLf & "Cette carte est inutilisable sans une intervention du centre émetteur !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Format(Code, "0"))

            Case &HF003
                MsgBox("Attention : le code porteur est érroné !" & ControlChars.CrLf & "Vous disposez de 3 tentatives, au delà la carte CPS sera bolquée !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Format(Code, "0"))

            Case &HF003
                MsgBox("Attention : la carte CPS est invalide !" & ControlChars.CrLf & "Vérifier que la carte est correctement insérée !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Format(Code, "0"))

            Case &HF004
                MsgBox("Attention : la carte CPS est invalide !" & ControlChars.CrLf & "Vérifier que la carte est correctement insérée !", MsgBoxStyle.Critical, "Erreur :" & Fonction & Format(Code, "0"))

            Case &HF005
                MsgBox("Attention : la Carte CPS a été retirée lors de la lecture !" + ControlChars.CrLf + "Vérifier que la carte est correctement insérée !", MsgBoxStyle.Critical, "Erreur :" + Fonction + Format(Code, "0"))
            Case &HF007
                MsgBox("Attention : la Carte CPS est inaccessible !" + ControlChars.CrLf + "Vérifier que la carte est correctement insérée !", MsgBoxStyle.Critical, "Erreur :" + Fonction + Format(Code, "0"))

            Case &HF011
                MsgBox("Attention : la Carte Vitale est absente !" + ControlChars.CrLf + "Vérifier que la carte est correctement insérée !", MsgBoxStyle.Critical, "Erreur :" + Fonction + Format(Code, "0"))

            Case &HF016
                ' The title here carries neither the function name nor the code.
                MsgBox("Attention : le code régime inscrit en carte n'est pas géré par le lecteur !", MsgBoxStyle.Critical, "Abandon de la facturation")
        End Select

    End Sub


    Public Function TOctets(ByRef ANum As Object) As String
        Dim Bid As String, QNum As String, FOctets As String
        Dim I As Int16
        ' Values up to 127 give one character. Larger values give a first character of 128 plus
        ' the number of bytes, followed by each byte of the hexadecimal form, high byte first.
        If ANum > 127 Then
            QNum = Hex(ANum)
            If Len(QNum) Mod 2 = 1 Then QNum = "0" & QNum
            Bid = Chr(128 + Len(QNum) / 2)
            For I = 1 To Len(QNum) / 2
                Bid += Chr(CShort("&h" & Mid(QNum, 1 + (I - 1) * 2, 2)))
            Next
            FOctets = Bid
        Else
            FOctets = Chr(ANum)
        End If
        Return FOctets
    End Function


    Public Function CleanASC(ByRef AStr As String) As String
        Dim I As Int16
        ' Only the uppercase forms are replaced, because the list goes through UCase; lowercase
        ' accented letters are kept. Each character becomes one space, so the length is unchanged:
        ' "ÉTÉ" gives " T ".
        Dim Lim = UCase("îùà-éèôûï")
        Dim FStr As String = AStr
        For I = 1 To Len(Lim)
            FStr = Replace(FStr, Mid(Lim, I, 1), " ")
        Next
        Return FStr
    End Function

    Public Function FormatDate(ByRef AText As String) As String
        Dim Reponse As String
        ' Takes the first 8 characters as YYYYMMDD and returns DD/MM/YYYY. Shorter input gives
        ' shorter parts, without an error.
        Dim LeTexte As String = Left(AText, 8)
        Reponse = Right(LeTexte, 2) & "/" & Mid(LeTexte, 5, 2) & "/" & Left(LeTexte, 4)
        Return Reponse
    End Function

    Public Function GetDateLecteur() As String
        Dim DateV As String
        Dim LeRetour As String
        Dim Retour As Int32
        Dim LecteurV As String
        'Lecture date/heure sur Lecteur
        DateV = New String(Chr(0), 13)
        ' The reader resource name is passed with an explicit NUL terminator.
        LecteurV = "Log_SV" & Chr(0)
        Retour = SIS_LireDateLecteur(LecteurV, DateV)
        If Retour = 0 Then
            ' YYYYMMDDHHMM becomes "DD/MM/YYYY HH:MM". Any failure returns an empty string.
            DateV = Left(DateV, 12)
            LeRetour = Mid(DateV, 7, 2) & "/" & Mid(DateV, 5, 2) & "/" & Left(DateV, 4) & " " & Left(Right(DateV, 4), 2) & ":" & Right(DateV, 2)
        Else
            LeRetour = ""
        End If
        Return LeRetour
    End Function
    Public Sub SetDateLecteur(ByRef dat As String, ByRef hm As String)
        Dim LeLecteur As String = "Log_SV" & Chr(0)
        ' dat and hm together must form the 12-character YYYYMMDDHHMM string. The return code is
        ' not passed on, so the caller cannot tell whether the clock was set.
        Dim DateHeure As String = dat & hm
        Dim Retour As Int32 = SIS_MajDateLecteur(LeLecteur, DateHeure)
    End Sub
    ' Presence_TLA(-1) Vérification Support TLA et libère session
    Public Function Presence_TLA(ByRef ToLib As Int16) As Int16
        Dim NomLecteur As String = "Log_SV" & Chr(0)
        Dim CodeVersion As String = "SV140100" & Chr(0)
        Dim Retour As Int32
        ' Reserves a 5000-byte session into the shared LaSession140. With ToLib = 0 the session
        ' stays open, and the Trace_ helpers then write into it.
        Retour = SGD_ReserverSession(5000, LaSession140)
        Retour = SIS_IdentifierTLA(NomLecteur, CodeVersion, LaSession140)
        If ToLib Then Retour = SGD_LibererSession(LaSession140)
        ' Returns -1 when the last call made returned 0, otherwise 0.
        Presence_TLA = Retour = 0
    End Function
    '*********************************************************
    'GET VALEUR DU Nième SEPARATEUR
    Public Function GetSep(ByRef AString As String, ByRef ANum As Int16) As String
        'utilisée pour extraire les n premières valeur d'un séparateur ;
        Dim Leaki As String
        Dim Lk As String
        Dim I As Int16, K As Int16
        Leaki = AString
        ' ANum is 1-based and counts only fields followed by ";". GetSep("A;B;C;", 2) gives "B",
        ' but GetSep("A;B;C", 3) gives "" because the last field has no terminator. An ANum below
        ' 1 returns Nothing.
        For I = 1 To ANum
            K = InStr(Leaki, ";")
            If K = 0 Then
                GetSep = ""
                Exit Function
            Else
                Lk = Mid(Leaki, K + 1)
                GetSep = Left(Leaki, K - 1)
                Leaki = Lk
            End If
        Next
    End Function
    'SEPARATEUR ALD
    Public Function GetSepALD(ByRef AString As String, ByRef ANum As Int16) As String
        ' Same rule as GetSep with "/" as separator; GetSepALD("X/Y/", 2) gives "Y".
        Dim Leaki As String
        Dim Lk As String
        Dim I As Int16, K As Int16
        Leaki = AString
        For I = 1 To ANum
            K = InStr(Leaki, "/")
            If K = 0 Then
                GetSepALD = ""
                Exit Function
            Else
                Lk = Mid(Leaki, K + 1)
                GetSepALD = Left(Leaki, K - 1)
                Leaki = Lk
            End If
        Next
    End Function


    '*******************************************************
    'Restant du texte à partir du Nième separateur
    Public Function GetRSep(ByRef AString As String, ByRef ANum As Int16) As Object
        ' Returns the text after the ANum-th ";". GetRSep("A;B;C", 1) gives "B;C" and 2 gives "C";
        ' 3 gives "" because there is no third ";". An ANum below 1 returns Nothing.
        Dim Leaki As String
        Dim Lk As String
        Dim LR As Object
        Dim I As Int16, K As Int16
        Leaki = AString
        For I = 1 To ANum
            K = InStr(Leaki, ";")
            If K = 0 Then
                GetRSep = ""
                Exit Function
            Else
                Lk = Mid(Leaki, K + 1)
                LR = Lk
                Leaki = Lk
            End If
        Next
        GetRSep = LR
    End Function

    '*******************************************************
    Public Sub TraceLog(ByRef Action As String, ByRef Info As String)
        Dim LaTrace As Int16
        Dim F As Int16
        ' LOGTRACE in the SESAM section must be exactly "OUI", and it is read on every call. One
        ' file is kept per day, named yyyyMMdd.log. The Trace folder must already exist, or
        ' FileOpen throws.
        LaTrace = CInt(Lire_Ini("SESAM", "LOGTRACE", "NON", AppIni) = "OUI")
        If LaTrace Then
            F = FreeFile()
            FileOpen(F, My.Application.Info.DirectoryPath + "\Trace\" & Format(Now, "yyyyMMdd") & ".log", OpenMode.Append)
            If Action <> "" Then
                PrintLine(F, Format(Now, "HH:mm") & vbTab & Action & vbTab & Info)
            Else
                PrintLine(F, Format(Now, "HH:mm") & vbTab & Info)
            End If
            FileClose(F)
        End If
    End Sub


    Public Sub Trace_AjouterGroupe(ByRef Fic As String, ByRef NbGroupe As Int16)
        Dim Ax As Int32
        ' In the sizing pass, opening a group adds nothing to the size. The group's bytes are
        ' counted when it is closed.
        If CalculTaille Then
            CurChamp = 0
            Exit Sub
        End If
        If Fic <> "LECT" Then
            Dim LaTrace As Int16
            Dim F As Int16
            ' Trace files <Fic>.TXT go in the application folder, only when SESAM/TRACE is "OUI".
            ' The ini is read on every call, so the setting applies without a restart; "LECT"
            ' never writes one here.
            LaTrace = CInt(Lire_Ini("SESAM", "TRACE", "NON", AppIni) = "OUI")
            If LaTrace Then
                F = FreeFile()
                FileOpen(F, My.Application.Info.DirectoryPath + "\" & Fic & ".TXT", OpenMode.Append)
                PrintLine(F, "Groupe " & Format(NbGroupe, "0"))
                FileClose(F)
            End If

        End If
        CurChamp = 0
trt:
        ' A nonzero return is treated as a full buffer: the size grows by one byte, the buffer is
        ' resized and the add is tried again. The add is retried only while the resize succeeds,
        ' so a refused resize ends the call.
        Ax = SGD_AjouterGroupe(LaSession140, NbGroupe)
        If Ax Then
            TailleFSE += 1
            Ax = SGD_RedimensionnerBuffer(LaSession140, TailleFSE)
            If Ax = 0 Then GoTo trt
        End If
    End Sub
    Public Sub Trace_FermerGroupe(ByRef Fic As String)
        If CalculTaille Then
            ' In the sizing pass each field counts its length plus one byte. For example, fields
            ' "89", "" and "0000012345" make 2 + 0 + 10 + 3 = 15.
            TailleFSE += CurChamp
            Exit Sub
        End If
        Dim LaTrace As Int16
        Dim F As Int16
        ' Only the trace file and the counters change here; nothing is sent to the session.
        LaTrace = CInt(Lire_Ini("SESAM", "TRACE", "NON", AppIni) = "OUI")
        If Fic <> "LECT" Then
            If LaTrace Then
                F = FreeFile()
                FileOpen(F, My.Application.Info.DirectoryPath + "\" & Fic & ".TXT", OpenMode.Append)
                PrintLine(F, "Fin Groupe ")
                FileClose(F)
            End If

        End If
        CurChamp = 0
    End Sub
    Public Sub Trace_AjouterChamp(ByRef Fic As String, ByRef Valeur As String, ByRef Taille As Int32)
        Dim Ax As Int32
        Dim F As Int16
        Dim LaTrace As Int16
        If CalculTaille Then
            ' Counts the declared Taille, not the length of Valeur.
            TailleFSE += Taille
            CurChamp += 1
            Exit Sub
        End If

        LaTrace = CInt(Lire_Ini("SESAM", "TRACE", "NON", AppIni) = "OUI")
        CurChamp += 1
        GblChamp += 1
        ' Unlike the other helpers, "LECT" is not excluded here, so with tracing on it writes
        ' LECT.TXT.
        If LaTrace Then
            F = FreeFile()
            FileOpen(F, My.Application.Info.DirectoryPath + "\" & Fic & ".TXT", OpenMode.Append)
            PrintLine(F, Format(GblChamp, "000") & vbTab & " Champ" & Format(CurChamp, "0") & ":" & Valeur)
            FileClose(F)
        End If
trt:
        ' Same grow-and-retry as in Trace_AjouterGroupe.
        Ax = SGD_AjouterChampBin(LaSession140, Valeur, Taille)
        If Ax Then
            TailleFSE += 1
            Ax = SGD_RedimensionnerBuffer(LaSession140, TailleFSE)
            If Ax = 0 Then GoTo trt
        End If

    End Sub
    Public Sub Trace_AjouterCaractere(ByRef Fic As String, ByRef Valeur As String)
        Dim Ax As Int32
        Dim F As Int16, LaTrace As Int16
        If CalculTaille Then
            ' Counts Len(Valeur), one byte per character.
            TailleFSE += Len(Valeur)
            CurChamp += 1
            Exit Sub
        End If

        LaTrace = CInt(Lire_Ini("SESAM", "TRACE", "NON", AppIni) = "OUI")
        CurChamp += 1
        GblChamp += 1
        If Fic <> "LECT" Then
            If LaTrace Then
                F = FreeFile()
                FileOpen(F, My.Application.Info.DirectoryPath + "\" & Fic & ".TXT", OpenMode.Append)
                PrintLine(F, Format(GblChamp, "000") & vbTab & " Champ" & Format(CurChamp, "0") & ":" & Valeur)
                FileClose(F)
            End If

        End If
trt:
        ' Same grow-and-retry as in Trace_AjouterGroupe.
        Ax = SGD_AjouterChamp(LaSession140, Valeur)
        If Ax Then
            TailleFSE += 1
            Ax = SGD_RedimensionnerBuffer(LaSession140, TailleFSE)
            If Ax = 0 Then GoTo trt
        End If
    End Sub
End Module
