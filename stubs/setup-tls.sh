#!/usr/bin/env bash
# Setup for the stand-ins: makes a CA and a certificate for localhost with openssl and has Mono
# trust the CA, so the client's strict certificate checks pass unchanged. Nothing here is committed.
set -euo pipefail
dir=/var/lib/fplm-stubs
[ -f "$dir/localhost.pfx" ] && [ -f /usr/local/share/ca-certificates/fplm-stubs-ca.crt ] && exit 0
mkdir -p "$dir"
cd "$dir"
openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=FPLM stand-in CA" \
  -addext "basicConstraints=critical,CA:TRUE" -addext "keyUsage=critical,keyCertSign,cRLSign" \
  -keyout ca.key -out ca.crt 2>/dev/null
openssl req -newkey rsa:2048 -nodes -subj "/CN=localhost" -keyout localhost.key -out localhost.csr 2>/dev/null
printf 'subjectAltName=DNS:localhost,IP:127.0.0.1\nextendedKeyUsage=serverAuth\nbasicConstraints=CA:FALSE\n' > ext.cnf
openssl x509 -req -in localhost.csr -CA ca.crt -CAkey ca.key -CAcreateserial -days 3650 \
  -extfile ext.cnf -out localhost.crt 2>/dev/null
# Mono cannot read OpenSSL 3's default .pfx, hence the old algorithms.
openssl pkcs12 -export -in localhost.crt -inkey localhost.key -out localhost.pfx -passout pass: \
  -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1
cp ca.crt /usr/local/share/ca-certificates/fplm-stubs-ca.crt
update-ca-certificates >/dev/null 2>&1
