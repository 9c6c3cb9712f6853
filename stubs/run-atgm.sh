#!/usr/bin/env bash
# Starts the program as a user would, against the directory stand-in: slapd from stubs/slapd with the sample
# directory when none answers at LDAP_SERVER (default 127.0.0.1:3890), then the program under Mono on $DISPLAY.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
export LDAP_SERVER=${LDAP_SERVER:-127.0.0.1:3890}
if ! ldapsearch -x -H "ldap://$LDAP_SERVER" -s base -b "" >/dev/null 2>&1; then
  echo "starting slapd with the sample directory at $LDAP_SERVER (pid $("$here/slapd/start-slapd.sh" "${LDAP_SERVER##*:}"))"
fi
dotnet build "$here/../src/AgregateTeamGroupMemberships.vbproj" -nologo -v q
exec mono "$here/../src/bin/Debug/net48/AgregateTeamGroupMemberships.exe"
