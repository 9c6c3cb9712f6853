#!/usr/bin/env bash
# Starts slapd, the directory stand-in for Active Directory, on 127.0.0.1:PORT with a fresh copy of the sample
# directory, and prints its process id. Usage: start-slapd.sh PORT [DATA_FOLDER]
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
port=${1:?usage: start-slapd.sh PORT [DATA_FOLDER]}
data=${2:-$(mktemp -d /tmp/atgm-slapd.XXXXXX)}
rm -rf "$data" && mkdir -p "$data"
sed -e "s|@DIR@|$here|g" -e "s|@DATA@|$data|g" "$here/slapd.conf" > "$data/slapd.conf"
slapd -f "$data/slapd.conf" -h "ldap://127.0.0.1:$port/"
for _ in $(seq 100); do
  ldapsearch -x -H "ldap://127.0.0.1:$port" -s base -b "" >/dev/null 2>&1 && break
  sleep 0.1
done
ldapadd -x -H "ldap://127.0.0.1:$port" -f "$here/sample.ldif" >/dev/null
cat "$data/slapd.pid"
