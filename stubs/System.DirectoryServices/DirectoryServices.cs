// Replacement for System.DirectoryServices, whose DirectoryEntry.InvokeGet throws
// NotImplementedException under Mono. Only the members WelnoVik calls (an anonymous subtree search
// of a directory named "LDAP://host[:port]/base", entries read as text) are here; the work is
// handed on to Mono's Novell.Directory.Ldap.
using System;
using System.Collections;
using System.Collections.Generic;
using Nldap = Novell.Directory.Ldap;

namespace System.DirectoryServices
{
    public enum AuthenticationTypes { None = 0 }

    /// <summary>The values of one attribute.</summary>
    public class PropertyValueCollection
    {
        readonly List<object> valeurs;

        internal PropertyValueCollection(List<object> valeurs)
        {
            this.valeurs = valeurs;
        }

        public object this[int index] => valeurs[index];
    }

    /// <summary>The attributes of an entry by name (case ignored); an absent one has no value.</summary>
    public class PropertyCollection
    {
        internal readonly Dictionary<string, List<object>> Valeurs = new Dictionary<string, List<object>>(StringComparer.OrdinalIgnoreCase);

        public PropertyValueCollection this[string propertyName]
        {
            get
            {
                List<object> valeurs;
                return new PropertyValueCollection(Valeurs.TryGetValue(propertyName, out valeurs) ? valeurs : new List<object>());
            }
        }
    }

    public class DirectoryEntry : IDisposable
    {
        public string Path { get; }
        public AuthenticationTypes AuthenticationType { get; set; }
        public PropertyCollection Properties { get; } = new PropertyCollection();

        public DirectoryEntry(string path)
        {
            Path = path;
        }

        /// <summary>The attribute's value: the only one, all of them as an array, or null when it has none.</summary>
        public object InvokeGet(string propertyName)
        {
            List<object> valeurs;
            if (!Properties.Valeurs.TryGetValue(propertyName, out valeurs))
                return null;
            return valeurs.Count == 1 ? valeurs[0] : valeurs.ToArray();
        }

        public void Dispose() { }
    }

    public class SearchResult
    {
        readonly DirectoryEntry entree;

        internal SearchResult(DirectoryEntry entree)
        {
            this.entree = entree;
        }

        public DirectoryEntry GetDirectoryEntry() => entree;
    }

    public class SearchResultCollection : ReadOnlyCollectionBase
    {
        internal void Ajouter(SearchResult resultat) => InnerList.Add(resultat);
    }

    public class DirectorySearcher
    {
        readonly DirectoryEntry racine;
        readonly string filtre;

        public DirectorySearcher(DirectoryEntry searchRoot, string filter)
        {
            racine = searchRoot;
            filtre = filter;
        }

        /// <summary>Searches the root's base and all below it (anonymous bind, LDAP v3).</summary>
        public SearchResultCollection FindAll()
        {
            var adresse = new Uri(racine.Path);
            var connexion = new Nldap.LdapConnection();
            var resultats = new SearchResultCollection();
            try
            {
                connexion.Connect(adresse.Host, adresse.Port);
                connexion.Bind(3, null, (string)null);
                Nldap.LdapSearchResults trouves = connexion.Search(Uri.UnescapeDataString(adresse.AbsolutePath.TrimStart('/')), Nldap.LdapConnection.SCOPE_SUB, filtre, null, false);
                while (trouves.hasMore())
                {
                    Nldap.LdapEntry ldap = trouves.next();
                    var entree = new DirectoryEntry(adresse.GetLeftPart(UriPartial.Authority) + "/" + ldap.DN);
                    foreach (Nldap.LdapAttribute attribut in ldap.getAttributeSet())
                        entree.Properties.Valeurs[attribut.Name] = new List<object>(attribut.StringValueArray);
                    resultats.Ajouter(new SearchResult(entree));
                }
            }
            finally
            {
                if (connexion.Connected)
                    connexion.Disconnect();
            }
            return resultats;
        }
    }
}
