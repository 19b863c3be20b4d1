/*
 * Fetches an X.509 certificate from the annuaire.sesam-vitale.fr LDAP directory for one of a fixed
 * set of mail addresses. GetCESIorAMX_Certificate maps the address to a distinguished name, reads
 * that one entry anonymously over LDAP v3, and builds an X509Certificate2 from the stored binary
 * value.
 */
using System;
using System.DirectoryServices.Protocols;
using System.Windows.Forms;
using System.Security.Cryptography.X509Certificates;



namespace WelnoVik
{
    public class GetRapport
    {
        /// <summary>
        /// Returns the certificate, or null when the entry yields no attribute or any step throws.
        /// Errors are shown in a message box and are not rethrown.
        /// </summary>
        public X509Certificate2 GetCESIorAMX_Certificate(string mailadress)
        {
            X509Certificate2 cert = null;
            
            string RootDomain = "annuaire.sesam-vitale.fr";
            string RootPath = "";           
            
            // Only an exact match on one of these addresses selects a DN; any other address leaves
            // RootPath empty.
            switch (mailadress)
            {
                case "amo_pj.vn@debug.rss.fr":

                    RootPath = "cn=amo_pj.vn@debug.rss.fr,ou=AC-FACTURATION-TEST,ou=AC-SESAM-VITALE-TEST-2034,o=sesam-vitale,c=fr";

                    break;

                case "amc_pj.vn@debug.rss.fr":

                    RootPath = "cn=amc_pj.vn@debug.rss.fr,ou=AC-FACTURATION-TEST,ou=AC-SESAM-VITALE-TEST-2034,o=sesam-vitale,c=fr";

                    break;

                case "amo_pj.test@test.rss.fr":

                    RootPath = "cn=amo_pj.test@test.rss.fr,ou=AC-FACTURATION,ou=AC-SESAM-VITALE-2034,o=sesam-vitale,c=fr";

                    break;

                case "amc_pj.test@test.rss.fr":

                    RootPath = "cn=amc_pj.test@test.rss.fr,ou=AC-FACTURATION,ou=AC-SESAM-VITALE-2034,o=sesam-vitale,c=fr";

                    break;

                case "cesi_pj.test@test.rss.fr":

                    RootPath = "cn=cesi_pj.test@test.rss.fr,ou=AC-FACTURATION-TEST,ou=AC-SESAM-VITALE-TEST-2034,o=sesam-vitale,c=fr";

                    break;

                case "amo_pj.reel@reel.rss.fr":

                    RootPath = "cn=amo_pj.reel@reel.rss.fr,ou=AC-FACTURATION,ou=AC-SESAM-VITALE-2034,o=sesam-vitale,c=fr";

                    break;

                case "amc_pj.reel@reel.rss.fr":

                    RootPath = "cn=amc_pj.reel@reel.rss.fr,ou=AC-FACTURATION,ou=AC-SESAM-VITALE-2034,o=sesam-vitale,c=fr";

                    break;

                case "cesi_pj.reel@reel.rss.fr":

                    RootPath = "cn=cesi_pj.reel@reel.rss.fr,ou=AC-FACTURATION,ou=AC-SESAM-VITALE-2034,o=sesam-vitale,c=fr";

                    break;

                default: break;
            }

            SearchRequest request = null; 

            LdapConnection connection = new LdapConnection(new LdapDirectoryIdentifier(RootDomain));

            try
            {
                connection.AuthType = AuthType.Anonymous;
                connection.SessionOptions.ProtocolVersion = 3; 
               
                // The ;binary option requests the raw certificate bytes, and the cast to byte[]
                // below depends on getting them.
                string[] requestAttributes = new string[] { "userCertificate;binary" };

                // Base scope reads only the entry named by RootPath, not the entries beneath it.
                request = new SearchRequest(RootPath, "(ObjectClass=*)", SearchScope.Base, requestAttributes);
                SearchResponse response = (SearchResponse)connection.SendRequest(request);

                foreach (SearchResultEntry entry in response.Entries)
                {
                    foreach (System.Collections.DictionaryEntry DctEntry in entry.Attributes)
                    {
                        DirectoryAttribute Values = (DirectoryAttribute)DctEntry.Value;

                        // Only the first value of the first returned attribute is used.
                        byte[] PKTemp = (byte[])Values[0];

                        cert = new X509Certificate2(PKTemp);

                        // Returning from inside the loop still runs the finally block, so the
                        // connection is disposed on this path as well.
                        return cert;
                    }
                }
            }
            catch (Exception error)
            {
                MessageBox.Show(error.Message, "GetCESIorAMX_Certificate");
            }
            finally
            {
                connection.Dispose();
            }

            return cert;
        }
    }
}
