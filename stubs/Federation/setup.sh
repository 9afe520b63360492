#!/usr/bin/env bash
# Stand-in for the handball federation's servers: sets it up and starts it on this machine.
#
#   setup.sh [start]   host names -> 127.0.0.1 in /etc/hosts, local CA + server certificate trusted
#                      system-wide (and by Mono), build, start in the background, wait until it answers
#   setup.sh stop      stop the running stand-in
#   setup.sh status    say whether it runs
#
# Idempotent; run as root (it writes /etc/hosts and the CA store, and listens on ports 22, 25, 80, 443).
# Environment: FEDERATION_DIR (pid, log, build, state; default /tmp/federation),
#              FEDERATION_PKI (CA and certificate; default /var/lib/federation/pki),
#              FEDERATION_ARGS (extra arguments for the server, e.g. "--ssh 0").
set -euo pipefail

ICI="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
BASE="${FEDERATION_DIR:-/tmp/federation}"
PKI="${FEDERATION_PKI:-/var/lib/federation/pki}"
BIN="$BASE/bin"
ETAT="$BASE/etat"
LOG="$BASE/federation.log"
PIDF="$BASE/federation.pid"
CA_SYSTEME=/usr/local/share/ca-certificates/federation-stand-in-ca.crt
NOMS="services.federation.example telfdme.federation.example media-fdm.federation.example support.federation.example
downloads.example fdme-server.example serveur-archives.example serveur-archive.example files.example viewlive.example
sheets.example"

dit() { echo "[federation] $*"; }

en_cours() { [ -f "$PIDF" ] && kill -0 "$(cat "$PIDF")" 2>/dev/null; }

arrete() {
  if en_cours; then
    local pid; pid="$(cat "$PIDF")"
    kill "$pid" 2>/dev/null || true
    for _ in $(seq 1 50); do kill -0 "$pid" 2>/dev/null || break; sleep 0.1; done
    kill -9 "$pid" 2>/dev/null || true
    dit "arrêté (pid $pid)"
  fi
  rm -f "$PIDF"
}

case "${1:-start}" in
  stop) arrete; exit 0 ;;
  status) if en_cours; then dit "en marche (pid $(cat "$PIDF")), journal $LOG"; else dit "arrêté"; exit 1; fi; exit 0 ;;
  start|restart) ;;
  *) echo "usage: $0 [start|stop|restart|status]" >&2; exit 2 ;;
esac

# --- tools ---
manque=()
command -v openssl >/dev/null || manque+=(openssl)
command -v update-ca-certificates >/dev/null || manque+=(ca-certificates)
command -v curl >/dev/null || manque+=(curl)
if command -v mono >/dev/null && ! dpkg -s ca-certificates-mono >/dev/null 2>&1; then manque+=(ca-certificates-mono); fi
if [ ${#manque[@]} -gt 0 ]; then
  dit "installation de ${manque[*]}"
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${manque[@]}" >/dev/null
fi
command -v dotnet >/dev/null || { echo "dotnet (SDK 10) est nécessaire" >&2; exit 1; }

# --- host names ---
for n in $NOMS; do
  if ! awk -v n="$n" '$1=="127.0.0.1" {for (i = 2; i <= NF && $i !~ /^#/; i++) if ($i == n) f = 1} END {exit !f}' /etc/hosts; then
    echo "127.0.0.1 $n   # federation stand-in" >> /etc/hosts
  fi
done

# --- CA and server certificate ---
mkdir -p "$PKI"
if [ ! -s "$PKI/ca.crt" ] || [ ! -s "$PKI/ca.key" ]; then
  dit "création de l'autorité locale"
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -sha256 -keyout "$PKI/ca.key" -out "$PKI/ca.crt" \
    -subj "/CN=Federation stand-in local CA" \
    -addext "basicConstraints=critical,CA:TRUE" -addext "keyUsage=critical,keyCertSign,cRLSign" 2>/dev/null
  rm -f "$PKI/serveur.crt"
fi
SAN="DNS:localhost,IP:127.0.0.1"
for n in $NOMS; do SAN="$SAN,DNS:$n"; done
if [ ! -s "$PKI/serveur.crt" ] || [ "$(cat "$PKI/serveur.san" 2>/dev/null)" != "$SAN" ] \
   || ! openssl x509 -checkend 86400 -noout -in "$PKI/serveur.crt" >/dev/null; then
  dit "création du certificat du serveur"
  openssl req -newkey rsa:2048 -nodes -keyout "$PKI/serveur.key" -out "$PKI/serveur.csr" -subj "/CN=federation.example" 2>/dev/null
  printf 'subjectAltName=%s\nbasicConstraints=CA:FALSE\nkeyUsage=digitalSignature,keyEncipherment\nextendedKeyUsage=serverAuth\n' "$SAN" > "$PKI/serveur.ext"
  openssl x509 -req -in "$PKI/serveur.csr" -CA "$PKI/ca.crt" -CAkey "$PKI/ca.key" -CAcreateserial -days 825 -sha256 \
    -extfile "$PKI/serveur.ext" -out "$PKI/serveur.crt" 2>/dev/null
  echo "$SAN" > "$PKI/serveur.san"
fi
chmod 600 "$PKI"/*.key
if ! cmp -s "$PKI/ca.crt" "$CA_SYSTEME"; then
  dit "installation de l'autorité dans le magasin du système"
  cp "$PKI/ca.crt" "$CA_SYSTEME"
  update-ca-certificates >/dev/null 2>&1 || update-ca-certificates
fi

# --- build ---
mkdir -p "$BASE" "$ETAT"
dit "compilation"
if ! dotnet build "$ICI/Federation.vbproj" -c Release -o "$BIN" -nologo -v q > "$BASE/build.log" 2>&1; then
  cat "$BASE/build.log" >&2; exit 1
fi

# --- start ---
arrete
# shellcheck disable=SC2086
setsid nohup "$BIN/Federation" --donnees "$ICI/data" --etat "$ETAT" \
  --certificat "$PKI/serveur.crt" --cle "$PKI/serveur.key" ${FEDERATION_ARGS:-} > "$LOG" 2>&1 < /dev/null &
echo $! > "$PIDF"
for i in $(seq 1 120); do
  if curl -fsS --max-time 2 https://services.federation.example/ >/dev/null 2>&1; then break; fi
  if ! en_cours; then cat "$LOG" >&2; dit "le serveur s'est arrêté"; exit 1; fi
  sleep 0.5
  [ "$i" = 120 ] && { cat "$LOG" >&2; dit "pas de réponse après 60 s"; exit 1; }
done
dit "en marche (pid $(cat "$PIDF")), journal $LOG"

# --- does Mono trust the CA? ---
if command -v csharp >/dev/null; then
  essai() { timeout 60 csharp -e 'print(new System.Net.WebClient().DownloadString("https://telfdme.federation.example/testFdme/"));' 2>&1; }
  if [ "$(essai | tr -d '\r\n')" != "OK" ]; then
    dit "synchronisation du magasin de Mono"
    cert-sync /etc/ssl/certs/ca-certificates.crt >/dev/null 2>&1 || true
    r="$(essai)"
    if [ "$(echo "$r" | tr -d '\r\n')" != "OK" ]; then echo "$r" >&2; dit "Mono ne fait pas confiance au certificat"; exit 1; fi
  fi
  dit "Mono fait confiance au certificat"
fi
