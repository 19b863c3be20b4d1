#!/usr/bin/env bash
# Test certificate authority of the stand-ins that speak TLS (mail, appointments), made once in
# /tmp/stubs-ca and trusted by the machine and by Mono. Sourced; certificat NAME HOSTS... issues
# /tmp/stubs-ca/NAME.pem and NAME.key for the host names given (and 127.0.0.1).
ca=/tmp/stubs-ca
if [ ! -f "$ca/ca.pem" ]; then
  mkdir -p "$ca"
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=AC de test des services simules" -keyout "$ca/ca.key" -out "$ca/ca.pem" 2>/dev/null
  cp "$ca/ca.pem" /usr/local/share/ca-certificates/stubs-ca-test.crt
  update-ca-certificates >/dev/null 2>&1
  cert-sync --quiet /etc/ssl/certs/ca-certificates.crt >/dev/null 2>&1 || true
fi
certificat() {
  local nom=$1; shift
  [ -f "$ca/$nom.pem" ] && return 0
  local san=$(for h in "$@" localhost; do printf 'DNS:%s,' "$h"; done)IP:127.0.0.1
  openssl req -newkey rsa:2048 -nodes -subj "/CN=$1" -keyout "$ca/$nom.key" -out "$ca/$nom.csr" 2>/dev/null
  openssl x509 -req -in "$ca/$nom.csr" -CA "$ca/ca.pem" -CAkey "$ca/ca.key" -CAcreateserial -days 3650 \
    -extfile <(printf 'subjectAltName=%s' "$san") -out "$ca/$nom.pem" 2>/dev/null
}
