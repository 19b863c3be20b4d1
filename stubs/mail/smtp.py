# Stand-in for the SMTP servers the programs send through (MSSante front end, FSE server, webmail):
# Debian's aiosmtpd on 127.0.0.1, port 587 with STARTTLS and port 465 with TLS from the start, login
# required and checked against stubs/mail/comptes. Each message is delivered to the Maildir of
# every recipient that has an account, where the IMAP stand-in (dovecot) reads it.
# Usage: smtp.py <accounts file> <mail folder> <certificate> <key>
import asyncio, mailbox, os, ssl, sys
from aiosmtpd.controller import Controller
from aiosmtpd.smtp import AuthResult, LoginPassword, SMTP

comptes_fichier, dossier, certificat, cle = sys.argv[1:5]
comptes = {}
for ligne in open(comptes_fichier, encoding="utf-8"):
    if ligne.strip() and not ligne.startswith("#"):
        adresse, mot = ligne.rstrip("\n").split(":", 1)
        comptes[adresse] = mot

def verifier(serveur, session, enveloppe, mecanisme, donnees):
    ok = isinstance(donnees, LoginPassword) and comptes.get(donnees.login.decode()) == donnees.password.decode()
    return AuthResult(success=ok, handled=False)

class Distribution:
    async def handle_DATA(self, serveur, session, enveloppe):
        for destinataire in enveloppe.rcpt_tos:
            if destinataire in comptes:
                boite = mailbox.Maildir(os.path.join(dossier, destinataire), create=True)
                boite.add(enveloppe.content)
                os.system("chown -R dovecot:dovecot '%s'" % os.path.join(dossier, destinataire))
        return "250 Message accepted for delivery"

contexte = ssl.create_default_context(ssl.Purpose.CLIENT_AUTH)
contexte.load_cert_chain(certificat, cle)

class Starttls(Controller):
    def factory(self):
        return SMTP(self.handler, tls_context=contexte, require_starttls=True, authenticator=verifier, auth_required=True)

class Implicite(Controller):
    def factory(self):
        return SMTP(self.handler, authenticator=verifier, auth_required=True, auth_require_tls=False)

Starttls(Distribution(), hostname="127.0.0.1", port=587).start()
Implicite(Distribution(), hostname="127.0.0.1", port=465, ssl_context=contexte).start()
print("SMTP stand-in on 127.0.0.1:587 (STARTTLS) and 465 (TLS)", flush=True)
asyncio.get_event_loop().run_forever()
