// Replacement for System.DirectoryServices.Protocols, whose LdapConnection throws
// NotImplementedException under Mono. Only the members WelnoVik calls (anonymous LDAP v3 search)
// are here; the work is handed on to Mono's Novell.Directory.Ldap.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Text;
using Nldap = Novell.Directory.Ldap;

namespace System.DirectoryServices.Protocols
{
    /// <summary>
    /// Anonymous is the only value here; the .NET enum also has Basic, Negotiate, Kerberos and
    /// other types.
    /// </summary>
    public enum AuthType { Anonymous }

    public enum SearchScope { Base, OneLevel, Subtree }

    /// <summary>The server as "host" or "host:port" (389 when not given).</summary>
    public class LdapDirectoryIdentifier
    {
        public string Serveur { get; }
        public int Port { get; } = 389;

        public LdapDirectoryIdentifier(string server)
        {
            string[] parties = server.Split(':');
            Serveur = parties[0];
            if (parties.Length > 1)
                Port = int.Parse(parties[1]);
        }
    }

    public class LdapSessionOptions
    {
        public int ProtocolVersion { get; set; } = 3;
    }

    public abstract class DirectoryRequest { }

    public abstract class DirectoryResponse { }

    public class SearchRequest : DirectoryRequest
    {
        public string DistinguishedName { get; }
        public string Filter { get; }
        public SearchScope Scope { get; }
        public string[] Attributes { get; }

        public SearchRequest(string distinguishedName, string ldapFilter, SearchScope searchScope, params string[] attributeList)
        {
            DistinguishedName = distinguishedName;
            Filter = ldapFilter;
            Scope = searchScope;
            Attributes = attributeList;
        }
    }

    /// <summary>One attribute's values: text where the value is UTF-8 text, bytes otherwise (and always for ";binary").</summary>
    public class DirectoryAttribute
    {
        readonly List<object> valeurs = new List<object>();

        public string Name { get; }

        internal DirectoryAttribute(Nldap.LdapAttribute attribut)
        {
            Name = attribut.Name;
            bool binaire = Name.IndexOf(";binary", StringComparison.OrdinalIgnoreCase) >= 0;
            var strict = new UTF8Encoding(false, true);
            foreach (sbyte[] octetsSignes in attribut.ByteValueArray)
            {
                byte[] octets = (byte[])(Array)octetsSignes;
                object valeur = octets;
                if (!binaire)
                {
                    try { valeur = strict.GetString(octets); }
                    catch (ArgumentException) { }
                }
                valeurs.Add(valeur);
            }
        }

        public object this[int index] => valeurs[index];
    }

    /// <summary>The attributes of an entry by name (case ignored); enumerates DictionaryEntry(name, DirectoryAttribute).</summary>
    public class SearchResultAttributeCollection : DictionaryBase
    {
        internal void Ajouter(DirectoryAttribute attribut) => Dictionary.Add(attribut.Name.ToLowerInvariant(), attribut);

        public DirectoryAttribute this[string attributeName] => (DirectoryAttribute)Dictionary[attributeName.ToLowerInvariant()];
    }

    public class SearchResultEntry
    {
        public string DistinguishedName { get; }
        public SearchResultAttributeCollection Attributes { get; } = new SearchResultAttributeCollection();

        internal SearchResultEntry(Nldap.LdapEntry entree)
        {
            DistinguishedName = entree.DN;
            foreach (Nldap.LdapAttribute attribut in entree.getAttributeSet())
                Attributes.Ajouter(new DirectoryAttribute(attribut));
        }
    }

    /// <summary>
    /// This collection has no indexer, unlike .NET's, so entries can be reached only by
    /// enumeration, with Count coming from ReadOnlyCollectionBase.
    /// </summary>
    public class SearchResultEntryCollection : ReadOnlyCollectionBase
    {
        internal void Ajouter(SearchResultEntry entree) => InnerList.Add(entree);
    }

    public class SearchResponse : DirectoryResponse
    {
        public SearchResultEntryCollection Entries { get; } = new SearchResultEntryCollection();
    }

    public class LdapConnection : IDisposable
    {
        readonly LdapDirectoryIdentifier identifiant;
        readonly Nldap.LdapConnection connexion = new Nldap.LdapConnection();

        /// <summary>
        /// Nothing reads this value: SendRequest binds anonymously whatever is set here. The .NET
        /// class starts at Negotiate and binds with the type chosen.
        /// </summary>
        public AuthType AuthType { get; set; } = AuthType.Anonymous;
        public LdapSessionOptions SessionOptions { get; } = new LdapSessionOptions();

        public LdapConnection(LdapDirectoryIdentifier identifier)
        {
            identifiant = identifier;
        }

        /// <summary>Connects on first use (anonymous bind, the session's protocol version) and runs the search.</summary>
        public DirectoryResponse SendRequest(DirectoryRequest request)
        {
            var recherche = (SearchRequest)request;
            if (!connexion.Connected)
            {
                connexion.Connect(identifiant.Serveur, identifiant.Port);
                connexion.Bind(SessionOptions.ProtocolVersion, null, (string)null);
            }
            int portee = recherche.Scope == SearchScope.Base ? Nldap.LdapConnection.SCOPE_BASE
                : recherche.Scope == SearchScope.OneLevel ? Nldap.LdapConnection.SCOPE_ONE : Nldap.LdapConnection.SCOPE_SUB;
            Nldap.LdapSearchResults resultats = connexion.Search(recherche.DistinguishedName, portee, recherche.Filter, recherche.Attributes, false);
            var reponse = new SearchResponse();
            while (resultats.hasMore())
                reponse.Entries.Ajouter(new SearchResultEntry(resultats.next()));
            return reponse;
        }

        public void Dispose()
        {
            if (connexion.Connected)
                connexion.Disconnect();
        }
    }
}
