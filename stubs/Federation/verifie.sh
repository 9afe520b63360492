#!/usr/bin/env bash
# Stand-in for the handball federation's servers: quick checks of the running stand-in (started by
# setup.sh) with curl over HTTPS/HTTP, plus the SSH and SMTP greetings. Exits non-zero on a failure.
set -uo pipefail
T=https://telfdme.federation.example
S=https://services.federation.example
MD5=$(printf 'valmont2026' | md5sum | cut -d' ' -f1)
ok=0; ko=0
verifie() { # description, command...
  local d="$1"; shift
  if "$@" >/dev/null 2>&1; then ok=$((ok+1)); else ko=$((ko+1)); echo "ÉCHEC : $d" >&2; fi
}
contient() { curl -sS --max-time 20 "$1" | grep -q -- "$2"; }
statut() { [ "$(curl -sS --max-time 20 -o /dev/null -w '%{http_code}' "$1")" = "$2" ]; }
lignes_min() { [ "$(curl -sS --max-time 20 "$1" | wc -l)" -ge "$2" ]; }

verifie "identification" contient "$S/ihand-ws/service/identification/valmont/$MD5" "<STR_ID>101</STR_ID>"
verifie "mot de passe refusé (401)" statut "$S/ihand-ws/service/identification/valmont/0123" 401
verifie "utilisateur inconnu (ERREUR)" contient "$S/ihand-ws/service/identification/inconnu/0123" "^ERREUR"
F4="$T/Tel_fdme/Telech_F4.php?Login=valmont&Password=$MD5&_STR_COMITE_ID=10&_STR_ID=101&_DS_ID=19&NumFct"
verifie "structures (>= 100)" lignes_min "$F4=11" 101
verifie "licences" contient "$F4=1" "^LIC_ID;IND_ID;DS_ID"
verifie "rencontres" lignes_min "$F4=6" 10
verifie "données d'un autre club refusées" contient "${F4/_STR_ID=101/_STR_ID=114}=6" "^ERREUR"
verifie "cache national gzip" bash -c "curl -sS --max-time 20 $T/Cache_fdme/Y11_19.csv.gz | gunzip | grep -q '^STR_ID;'"
verifie "cache typlicchpt (.fdo)" contient "$T/Cache_fdme/Y101_19.fdo" "^TYPLIC_ID"
verifie "recherche de licence" contient "$T/Tel_fdme/TrouveLic.php?Login=valmont&_DS_ID=19&Nom=AUBERTIN&Prenom=Louis&NumLic=" '"AUBERTIN";"Louis"'
verifie "photos d'un club (zip)" bash -c "curl -sS --max-time 20 '$S/ihand-ws/images/valmont/$MD5?structureId=101&saisonId=19' | head -c 2 | grep -q PK"
verifie "date du serveur (HEAD)" bash -c "curl -sS -I --max-time 20 http://fdme-server.example/testFdme/ | grep -qi '^date:'"
verifie "configuration des publicités" contient "$T/Pubs_fdme/ConfigPub.csv" "^FiltreID;"
verifie "version du logiciel" contient "http://downloads.example/Outils/VersionMaj.dat" "^[0-9]"
verifie "SFTP (port 22)" bash -c 'exec 3<>/dev/tcp/127.0.0.1/22; head -c 8 <&3 | grep -q SSH-2.0'
verifie "SMTP (port 25)" bash -c 'exec 3<>/dev/tcp/127.0.0.1/25; read -r l <&3; [[ $l == 220* ]] && printf "QUIT\r\n" >&3'
echo "federation : $ok vérifications réussies, $ko échecs"
[ "$ko" = 0 ]
