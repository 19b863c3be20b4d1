/*
 * Looks up people in the MSSanté LDAP directories and returns the hits as plain text.
 * SearchUserLDAP uses System.DirectoryServices against a fixed partner path. GetCategories and
 * Recherche use System.DirectoryServices.Protocols over an anonymous LDAP v3 connection to a host
 * chosen from rep ("annuaire" or "partenaire"). Each method opens and releases its own connection,
 * and no state is kept between calls. Names typed by the user go through EscapeLdapFilter before
 * they are put into a search filter.
 */
using System;
using System.Text;
using System.DirectoryServices;
using System.DirectoryServices.Protocols;

namespace WelnoVik
{
    public class AnnuaireMSSante
    {
        /// <summary>
        /// Returns one text block per entry whose sn equals strusername exactly and whose first
        /// userclass value is "Apprenti-e"; with no such entry the result is an empty string.
        /// </summary>
        public string SearchUserLDAP(string strusername)
        {
            string content = "";

            string path = "LDAP://partenaires.annuaire.mssante.fr/ou=bal,o=mssante,c=fr";
            
            using (DirectoryEntry de = new DirectoryEntry(path))
            {
                // Escaping keeps characters such as * or ( from being read as filter syntax, so
                // "Dup*" matches the literal surname "Dup*" and not every surname starting with
                // "Dup".
                string ldapFilter = "(&(objectClass=person)(sn=" + EscapeLdapFilter(strusername) + "))";
                DirectorySearcher ds = new DirectorySearcher(de, ldapFilter);
                // Set before FindAll, so the search itself runs without credentials.
                de.AuthenticationType = AuthenticationTypes.None;
                
                foreach (SearchResult sr in ds.FindAll())
                {
                    if (sr != null)
                    {
                        DirectoryEntry user = sr.GetDirectoryEntry();
                        
                        // Attributes are read by index, so each listed attribute must hold a
                        // value, and OU must hold at least two because its second value is
                        // printed.
                        if ((string)user.Properties["userclass"][0] == "Apprenti-e")
                        {
                            content = content + "Nom : " + user.InvokeGet("sn");
                            content = content + Environment.NewLine;
                            content = content + "Prénom : " + user.Properties["givenName"][0];
                            content = content + Environment.NewLine;
                            content = content + "Username : " + user.Properties["uid"][0];
                            content = content + Environment.NewLine;
                            content = content + "SCIPER : " + user.Properties["roomNumber"][0];
                            content = content + Environment.NewLine;
                            content = content + "OU : " + user.Properties["OU"][1];
                            content = content + Environment.NewLine;
                            content = content + "Mail : " + user.Properties["mail"][0];
                            // Each record ends with a separator line and a blank line, which keeps
                            // records apart in the concatenated result.
                            content = content + Environment.NewLine + "|=====================================|" + Environment.NewLine + Environment.NewLine;                     
                        }
                    }
                }
            }

            return content;
        }

       #region Mes ajouts pour recherche LDAP
       /// <summary>
       /// Lists the entries one level under
       /// ou=&lt;structure&gt;,ou=personnelle,ou=bal,o=mssante,c=fr, asking only for uid. Each
       /// distinguished name goes on its own line with commas turned into semicolons, so
       /// "ou=A,ou=X,..." becomes "\nou=A;ou=X;...". Any exception is swallowed, and whatever was
       /// collected up to that point is returned.
       /// </summary>
       public string GetCategories(string rep, string structure)
       {
           string returnChaine = "";

           string RootDomain = "";

           // A rep other than "annuaire" or "partenaire" leaves RootDomain empty.
           switch (rep)
           {
               case "annuaire":

                   RootDomain = "annuaire.mssante.fr";

                   break;
               case "partenaire":

                   RootDomain = "partenaires.annuaire.mssante.fr";

                   break;
               default: break;
           }

           string Subcontainer = "";
           SearchRequest request = null;

           Subcontainer = "ou=" + structure + ",ou=personnelle,ou=bal,o=mssante,c=fr";
          

           LdapConnection connection = new LdapConnection(new LdapDirectoryIdentifier(RootDomain));

           try
           {
               connection.AuthType = AuthType.Anonymous;
               connection.SessionOptions.ProtocolVersion = 3;
               string[] requestAttributes = new string[] { "uid" };

               request = new SearchRequest(Subcontainer, "(ObjectClass=*)", System.DirectoryServices.Protocols.SearchScope.OneLevel, requestAttributes);
               SearchResponse response = (SearchResponse)connection.SendRequest(request);

               foreach (SearchResultEntry entry in response.Entries)
               {
                   returnChaine += "\n" + entry.DistinguishedName.Replace(",", ";");
               }
           }
           catch (Exception)
           {
           }
           finally
           {
               connection.Dispose();
           }

           return returnChaine;
       }

       /// <summary>
       /// Searches one level under a base DN built from structure and categorie for entries whose
       /// sn and givenName start with nom and prenom. Returns one "title;cn;mail;postalAddress;"
       /// line per hit, each preceded by a newline.
       /// </summary>
       public string Recherche(string rep, string structure, string categorie, string nom, string prenom)
       {
           string returnChaine = "";
           string RootDomain = "";

           switch (rep)
           {
               case "annuaire":

                   RootDomain = "annuaire.mssante.fr";

                   break;
               case "partenaire":

                   RootDomain = "partenaires.annuaire.mssante.fr";

                   break;
               default: break;
           }

           // Each escaped value is followed by a bare *, which makes a prefix match: nom "Dup"
           // with an empty prenom gives "(&(sn=Dup*)(givenName=*))".
           string filter = "(&(sn=" + EscapeLdapFilter(nom) + "*)(givenName=" + EscapeLdapFilter(prenom) + "*))";

           string Subcontainer = "";
           SearchRequest request = null;

           Subcontainer = "ou=personnelle,ou=bal,o=mssante,c=fr";
           if (structure.Length > 0 )
           { 
               Subcontainer = "ou=" + structure + "," + Subcontainer;
           }

           // categorie is prepended after structure, so structure "X" and categorie "Y" give
           // "ou=Y,ou=X,ou=personnelle,ou=bal,o=mssante,c=fr"; an empty value drops its level.
           if (categorie.Length > 0)
           {
               Subcontainer = "ou=" + categorie + "," + Subcontainer;
           }

           LdapConnection connection = new LdapConnection(new LdapDirectoryIdentifier(RootDomain));

           try
           {
               connection.AuthType = AuthType.Anonymous;
               connection.SessionOptions.ProtocolVersion = 3;

               request = new SearchRequest(Subcontainer, filter, System.DirectoryServices.Protocols.SearchScope.OneLevel, new string[] { "uid", "mail", "title", "specOrdRPPS", "cn",  "postalAddress" });
               SearchResponse response = (SearchResponse)connection.SendRequest(request);

               foreach (SearchResultEntry entry in response.Entries)
               {
                   // Every attribute is read at index 0, and an entry missing one throws. The
                   // catch below then ends the loop, and only the lines built before that entry
                   // are returned.
                   string cn = (string)entry.Attributes["cn"][0];
                   string mail = (string)entry.Attributes["mail"][0];
                   string title = (string)entry.Attributes["title"][0];
                   
                   string postalAddress = (string)entry.Attributes["postalAddress"][0];

                   returnChaine += "\n" + title + ";" + cn + ";" + mail + ";" + postalAddress + ";";
               }
           }
           catch (Exception)
           {
           }
           finally
           {
               connection.Dispose();
           }

           return returnChaine;
       }
       #endregion

       /// <summary>
       /// Replaces \, *, (, ) and NUL with a backslash and their two-digit hex code, so "O(Brien*"
       /// becomes "O\28Brien\2a". Null or empty input gives an empty string, and all other
       /// characters pass through unchanged.
       /// </summary>
       private static string EscapeLdapFilter(string value)
       {
           if (string.IsNullOrEmpty(value))
           {
               return "";
           }

           StringBuilder sb = new StringBuilder();
           foreach (char c in value)
           {
               switch (c)
               {
                   case '\\': sb.Append("\\5c"); break;
                   case '*': sb.Append("\\2a"); break;
                   case '(': sb.Append("\\28"); break;
                   case ')': sb.Append("\\29"); break;
                   case '\0': sb.Append("\\00"); break;
                   default: sb.Append(c); break;
               }
           }
           return sb.ToString();
       }
    }
}
