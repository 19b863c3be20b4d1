using System;
using System.Collections.Generic;
using System.Text;
using System.Runtime.InteropServices;

namespace Assembly_MICA
{
  //
  // Classe publique en C# d'encapsulation du T_Attribute de la DLL Mica
  // Le marshalling s'effectue dans la classe en appelant la méthode marshal
  //
  public class T_Attribute
  {
    public static ushort TAILLE_C_ATTRIBUTE_NAME = 256;
    public static ushort TAILLE_C_ATTRIBUTE_VALUE = 256;

    private string attributeName;
    private string attributeValue;

    public T_Attribute(string name, string value)
    {
      attributeName = name;
      attributeValue = value;
    }

    public byte[] marshal()
    {
      // Fixed layout of 512 bytes: name in bytes 0-255, value in bytes 256-511, each padded with
      // zeros.
      byte[] resultArray = new byte[TAILLE_C_ATTRIBUTE_NAME + TAILLE_C_ATTRIBUTE_VALUE];
      // A null name or value throws here.
      char[] tmpName = attributeName.ToCharArray();
      int i;      
      // copie du nom du certificat
      for (i = 0; i < TAILLE_C_ATTRIBUTE_NAME; i++)
      {
        if (i < tmpName.Length) 
        { 
          // recopie du caractère
          resultArray[i] = (byte)tmpName[i];
        }
        else
        { 
          // plus de caractère à recopier : marquage de fin de chaîne
          resultArray[i] = 0;
        }
      }
      char[] tmpVal = attributeValue.ToCharArray();
      // copie de la valeur du certificat
      for (int j = 0; j < TAILLE_C_ATTRIBUTE_VALUE; j++)
      {
        if (j < tmpVal.Length)
        { 
          // recopie du caractère
          resultArray[j + TAILLE_C_ATTRIBUTE_NAME] = (byte)tmpVal[j];
        }
        else
        { 
          // plus de caractère à recopier : marquage de fin de chaîne
          resultArray[j + TAILLE_C_ATTRIBUTE_NAME] = 0;
        }
      }

      return resultArray;
    }
  }
  
  //
  // Classe principale de la DLL encapusulant les appels à Mica
  //
  public class MICA
  {
    //
    // Déclaration des méthodes C de la dll Mica
    //
    [DllImport(@"mica.dll")]
    static extern ushort MICA_Init(byte[] buffer);
    [DllImport(@"mica.dll")]
    static extern ushort MICA_Terminer();
    [DllImport(@"mica.dll")]
    static extern ushort MICA_LireVersion(StringBuilder version);
    [DllImport(@"mica.dll")]
    static extern ushort MICA_ControlePresenceCarteCPS(string ressourceCPS, StringBuilder numSerie, byte[] etatCarte);
    [DllImport(@"mica.dll")]
    static extern ushort MICA_ControlePresenceCarteVitale(string ressourceVitale, StringBuilder numSerie, byte[] etatCarte);
    [DllImport(@"mica.dll")]
    static extern ushort MICA_ListeLecteurs(byte[] pInfosLecteurs, ref ushort nbLecteurs);
    [DllImport(@"mica.dll")]
	  static extern ushort MICA_GenererAssertionSigneeCPS(string nomRessourceCPS, string codePorteur, ushort nbAttribute, byte[] listeAttribute, ref ushort longueurAssertion, StringBuilder numSerie);
    [DllImport(@"mica.dll")]
    static extern ushort MICA_RecupererAssertionSigneeCPS(byte[] assertion, ref ushort longueurAssertion, StringBuilder numSerie);
    [DllImport(@"mica.dll")]
    static extern ushort MICA_GenererAssertionVitale(string nomRessourceVitale, string nomRessourceCPS, string emetteur, ushort nbAttribute, byte[] listeAttribute, UInt32 signature, ref ushort longueurAssertion, StringBuilder numSerie);
    [DllImport(@"mica.dll")]
    static extern ushort MICA_RecupererAssertionVitale(byte[] assertion, ref ushort longueurAssertion, StringBuilder numSerie);

    /// <summary>
    /// Size of one reader record in the buffer filled by MICA_ListeLecteurs: 256 + 2 + 4 + 4 = 266
    /// bytes, so three readers need 798 bytes.
    /// </summary>
    static ushort TAILLE_STRUCT_C_T_INFOSLECTEUR = (ushort)(256 + 2 + 4 + 4); // 256, tableau; 2, short; 4, INT32; 4, UINT32

    // Les longueurs d'assertion signée CPS et assertion vitale
    // elles sont initialisées à zéro car cette initialisation n'est effectuée que
    // AU DÉMARRAGE de l'application...
    static ushort longueurDerniereAssertionPS = 0;
    static ushort longueurDerniereAssertionVitale = 0;

    public static ushort Init()
    {
      // Eight bytes are allocated but only the first four are set; the rest are already zero from
      // the array allocation.
      byte[] cmdBuffer = new byte[8];

      for (int i = 0; i < 4; i++)
      {
        cmdBuffer[i] = 0;
      }
      return MICA_Init(cmdBuffer);
    }

    public static string LireVersion()
    {
      // The version text is read into a 32-character buffer, and the native return code is
      // dropped.
      StringBuilder sb = new StringBuilder(32);
      
      MICA_LireVersion(sb);

      return sb.ToString();
    }

    public static ushort Terminer()
    {
      ushort result;

      result = MICA_Terminer();

      return result;
    }

    public static ushort ControlePresenceCarteCPS(string ressourceCPS, ref string numSerie, out Etat_Carte etatCarte)
    {
      byte[] tmpEtat = new byte[16];
      StringBuilder sb = new StringBuilder(32);
      ushort result;

      // copie du numSerie de l'utilisateur dans le strinbBuilder
      sb.Insert(0, numSerie);

      result = MICA_ControlePresenceCarteCPS(ressourceCPS, sb, tmpEtat);
      numSerie = sb.ToString();

      // Only the first of the 16 state bytes is read; it is cast to Etat_Carte with no range
      // check.
      etatCarte = (Etat_Carte)tmpEtat[0];

      return result;
    }

    public static ushort ControlePresenceCarteVitale(string ressourceVitale, ref string numSerie, out Etat_Carte etatCarte)
    {
      byte[] tmpEtat = new byte[16];
      StringBuilder sb = new StringBuilder(32);

      // copie du numSerie de l'utilisateur dans le strinbBuilder
      sb.Insert(0, numSerie);

      ushort result = MICA_ControlePresenceCarteVitale(ressourceVitale, sb, tmpEtat);
      numSerie = sb.ToString();
      
      etatCarte = (Etat_Carte)tmpEtat[0];

      return result;
    }

    public static List<string> ListeLecteurs()
    {
      ushort nbLecteurs = 0;
      ushort compteurBoucle;
      byte[] pInfosLecteurs;
      List<String> listeLecteurs = new List<String>();

      // appel à vide pour récupérer le nb de lecteurs
      MICA_ListeLecteurs(null, ref nbLecteurs);

      // il faut créer une taille de buffer en fonction du nb de lecteurs
      // le buffer contient autant de struct C_T_INFOSLECTEUR qu'il y a de lecteurs
      pInfosLecteurs = new byte[nbLecteurs * TAILLE_STRUCT_C_T_INFOSLECTEUR];

      // appel en boucle pour s'assurer nb de lecteurs constant
      for (compteurBoucle = 0; compteurBoucle < nbLecteurs; compteurBoucle++)
      {
        // appel Mica pour remplir les infos lecteurs
        // ce n'est pas satisfaisant d'obscurcir le buffer pInfosLecteurs de
        // cette façon ( cf Interface Marshalling C# ) mais pour l'instant on trouve pas mieux
        // marshall struct en tableau brut binaire et unmarshall result en achar 
        MICA_ListeLecteurs(pInfosLecteurs, ref nbLecteurs);
      }

      // récupération des lecteurs sous le format Ascii
      char[] tmpNomRessource = new char[256];
      // nbLecteurs may have been updated by the filling call, so it can differ from the count used
      // to size the buffer.
      for (compteurBoucle = 0; compteurBoucle < nbLecteurs; compteurBoucle++)
      {
        int offset = compteurBoucle * TAILLE_STRUCT_C_T_INFOSLECTEUR;
        int i = 0;
        // The bound is the whole buffer, not the 256-byte name field, so the scan relies on a zero
        // byte inside each record; offset + i must stay below pInfosLecteurs.Length.
        for (; i < pInfosLecteurs.Length; i++)
        {
          tmpNomRessource[i] = (char)pInfosLecteurs[offset + i];
          if (tmpNomRessource[i] == 0)
            break;
        }

        string tmpstring = new string(tmpNomRessource, 0, i);
        listeLecteurs.Add(tmpstring);
      }

      return listeLecteurs;
    }
    
    public static ushort AssertionSigneeCPS(string ressourceCPS, string codePorteur, List<T_Attribute> listeAttributs, out string assertion, out ushort longueurAssertion, ref string numSerie)
    {
      longueurAssertion = 0;

      byte[] tmpAssertion;

      StringBuilder sb;

      UTF8Encoding utf8 = new UTF8Encoding();

      // si on a déjà généré une assertion dans la session, on la récupère
      if ((longueurDerniereAssertionPS != 0) && !String.IsNullOrEmpty(numSerie))
      {
        // The buffer is twice the length returned by the last successful generation;
        // longueurAssertion is still zero when passed in here.
        tmpAssertion = new byte[longueurDerniereAssertionPS * 2];
        sb = new StringBuilder(32);
        sb.Append(numSerie);
        ushort retval2 = MICA_RecupererAssertionSigneeCPS(tmpAssertion, ref longueurAssertion, sb);
        if (retval2 == 0)
        {
          // Only the first longueurAssertion bytes are decoded as UTF-8, so the rest of the
          // doubled buffer is ignored.
          assertion = utf8.GetString(tmpAssertion, 0, longueurAssertion);
          numSerie = sb.ToString();
          return retval2;
        }
      }

      // marshalling de la liste d'attributs si elle n'est pas vide
      byte[] listeAttributDll = null;
      ushort nbAttributes = 0;
      ushort tailleOneAttribute = (ushort)(T_Attribute.TAILLE_C_ATTRIBUTE_NAME + T_Attribute.TAILLE_C_ATTRIBUTE_VALUE);
      // A null or empty list sends a null buffer with a count of zero.
      if (listeAttributs != null && listeAttributs.Count != 0)
      {
        // The count is cut to ushort; more than 65535 attributes would wrap.
        nbAttributes = (ushort)listeAttributs.Count;
        listeAttributDll = new byte[nbAttributes * tailleOneAttribute];
        int indice = 0;
        foreach (T_Attribute tmpAttribute in listeAttributs)
        {
          byte[] onetmpAttributeDll = new byte[tailleOneAttribute];
          onetmpAttributeDll = tmpAttribute.marshal();

          for (int i = 0; i < tailleOneAttribute; i++)
          {
            listeAttributDll[indice++] = onetmpAttributeDll[i];
          }
        }
      }

      sb = new StringBuilder(32);
      // The first call returns only the assertion length and the serial number; the text is
      // fetched by the second call.
      ushort retval = MICA_GenererAssertionSigneeCPS(ressourceCPS, codePorteur, nbAttributes, listeAttributDll, ref longueurAssertion, sb);

      // on peut tester le retval si le buffer à envoyer dans l'appel à MICA_RecupererAssertionSigneeCPS est trop petit
      // car si on lui passe un buffer trop petit il retourne une erreur...
      if (retval != 0)
      {
        // On any failure the cache length is reset and the caller's serial number is cleared, so
        // the next call will not try the cache.
        longueurDerniereAssertionPS = 0;
        assertion = "";
        numSerie = "";
        return retval;
      }

      // The buffer is sized at twice the reported length before the fetch.
      tmpAssertion = new byte[longueurAssertion * 2];
      retval = MICA_RecupererAssertionSigneeCPS(tmpAssertion, ref longueurAssertion, sb);
      
      if (retval != 0)
      {
        longueurDerniereAssertionPS = 0;
        assertion = "";
        numSerie = "";
      }
      else
      {
        // Storing the length turns on the cache path for later calls in this process.
        longueurDerniereAssertionPS = longueurAssertion;
        assertion = utf8.GetString(tmpAssertion, 0, longueurAssertion);
        numSerie = sb.ToString();
      }

      return retval;
    }

    public static ushort AssertionVitale(string ressourceVitale, string ressourceCPS, string emetteur, List<T_Attribute> listeAttributs, out string assertion, out ushort longueurAssertion, ref string numSerie)
    {
      longueurAssertion = 0;

      byte[] tmpAssertion;

      StringBuilder sb;

      UTF8Encoding utf8 = new UTF8Encoding();

      // si on a déjà généré une assertion dans la session, on la récupère
      if ((longueurDerniereAssertionVitale != 0) && !String.IsNullOrEmpty(numSerie))
      {
        tmpAssertion = new byte[longueurDerniereAssertionVitale * 2];
        sb = new StringBuilder(32);
        sb.Append(numSerie);
        ushort retval2 = MICA_RecupererAssertionVitale(tmpAssertion, ref longueurAssertion, sb);
        if (retval2 == 0)
        {
          assertion = utf8.GetString(tmpAssertion, 0, longueurAssertion);
          numSerie = sb.ToString();
          return retval2;
        }
      }


      byte[] listeAttributDll = null;
      ushort nbAttributes = 0;
      ushort tailleOneAttribute = (ushort)(T_Attribute.TAILLE_C_ATTRIBUTE_NAME + T_Attribute.TAILLE_C_ATTRIBUTE_VALUE);
      if (listeAttributs != null && listeAttributs.Count != 0)
      {
        nbAttributes = (ushort)listeAttributs.Count;
        listeAttributDll = new byte[nbAttributes * tailleOneAttribute];
        int indice = 0;
        foreach (T_Attribute tmpAttribute in listeAttributs)
        {
          byte[] onetmpAttributeDll = new byte[tailleOneAttribute];
          onetmpAttributeDll = tmpAttribute.marshal();
          
          for (int i = 0; i < tailleOneAttribute; i++)
          {
            listeAttributDll[indice++] = onetmpAttributeDll[i];
          }
        }
      }

      sb = new StringBuilder(32);
      // The signature argument is always passed as 0 here.
      ushort retval = MICA_GenererAssertionVitale(ressourceVitale, ressourceCPS, emetteur, nbAttributes, listeAttributDll, 0, ref longueurAssertion, sb);

      // on peut tester le retval si le buffer à envoyer dans l'appel à MICA_RecupererAssertionVitale est trop petit
      // car si on lui passe un buffer trop petit il retourne une erreur...
      if (retval != 0)
      {
        // Failure resets the cache and clears the serial number, as in the practitioner-card path.
        longueurDerniereAssertionVitale = 0;
        assertion = "";
        numSerie = "";
        return retval;
      }

      tmpAssertion = new byte[longueurAssertion * 2];
      retval = MICA_RecupererAssertionVitale(tmpAssertion, ref longueurAssertion, sb);
      
      if (retval != 0)
      {
        longueurDerniereAssertionVitale = 0;
        assertion = "";
        numSerie = "";
      }
      else
      {
        // A successful fetch enables reuse for later calls in this process.
        longueurDerniereAssertionVitale = longueurAssertion;
        assertion = utf8.GetString(tmpAssertion, 0, longueurAssertion);
        numSerie = sb.ToString();
      }

      return retval;
    }

  }
}
