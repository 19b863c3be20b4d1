# Stand-in for the two appointment services Form1 calls, both over HTTPS: the MGRDV API (token,
# then events filtered by date) and the DOKILIKO partner API (appointments, login and password in
# Base64 headers, SSO token in the query). Answers from rendezvous.json; wrong credentials or an
# unknown token give 401.
# Usage: rdv.py <data file> <certificate> <key> [https port]
import base64, hashlib, json, ssl, sys, uuid
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import urlsplit, parse_qs, unquote

donnees = json.load(open(sys.argv[1], encoding="utf-8"))
certificat, cle = sys.argv[2], sys.argv[3]
port_https = int(sys.argv[4]) if len(sys.argv) > 4 else 443
jetons = set()

def comparer(valeur, comp, reference):
    return {">=": valeur >= reference, "<=": valeur <= reference, ">": valeur > reference,
            "<": valeur < reference, "=": valeur == reference}.get(comp, False)

class Service(BaseHTTPRequestHandler):
    def repondre(self, code, objet):
        corps = json.dumps(objet, ensure_ascii=False).encode("utf-8")
        self.send_response(code)
        self.send_header("Content-Type", "application/json; charset=utf-8")
        self.send_header("Content-Length", str(len(corps)))
        self.end_headers()
        self.wfile.write(corps)

    def do_GET(self):
        url = urlsplit(self.path)
        q = {k: v[0] for k, v in parse_qs(url.query, keep_blank_values=True).items()}
        if url.path.endswith("/api/token"):
            for c in donnees["comptes_mgrdv"]:
                if (q.get("login") == c["login"] and q.get("pwd") == hashlib.sha1(c["pwd"].encode()).hexdigest()
                        and q.get("api_id") == c["api_id"] and q.get("api_key") == c["api_key"]):
                    jeton = uuid.uuid4().hex
                    jetons.add(jeton)
                    return self.repondre(200, {"token": jeton})
            return self.repondre(401, {"error": "identifiants refusés"})
        if url.path.endswith("/api/events"):
            if q.get("token") not in jetons:
                return self.repondre(401, {"error": "jeton inconnu"})
            resultat = []
            for r in donnees["rendezvous"]:
                garde = True
                i = 0
                while "filter[%d][field]" % i in q:
                    champ, valeur = q["filter[%d][field]" % i], q.get("filter[%d][value]" % i, "")
                    garde = garde and comparer(r.get(champ, "")[:len(valeur)], q.get("filter[%d][comp]" % i, "="), valeur)
                    i += 1
                if garde:
                    resultat.append(r)
            return self.repondre(200, {"result": resultat})
        if url.path.endswith("/appointments"):
            partenaire = unquote(url.path.split("/")[-2])
            login = base64.b64decode(self.headers.get("Login", "")).decode("ascii", "replace")
            mot = base64.b64decode(self.headers.get("Password", "")).decode("ascii", "replace")
            for c in donnees["comptes_dokiliko"]:
                if (c["partenaire"] == partenaire and c["login"] == login and c["password"] == mot
                        and q.get("SSOToken") == c["sso"]):
                    return self.repondre(200, {"appointments": donnees["rendezvous"]})
            return self.repondre(401, {"error": "identifiants refusés"})
        self.repondre(404, {"error": "inconnu"})

    def log_message(self, *args):
        pass

securise = ThreadingHTTPServer(("127.0.0.1", port_https), Service)
contexte = ssl.create_default_context(ssl.Purpose.CLIENT_AUTH)
contexte.load_cert_chain(certificat, cle)
securise.socket = contexte.wrap_socket(securise.socket, server_side=True)
print("appointment stand-ins on https://127.0.0.1:%d" % port_https, flush=True)
securise.serve_forever()
