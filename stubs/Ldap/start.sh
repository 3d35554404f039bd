#!/usr/bin/env bash
# Directory stand-in (stubs/Ldap): starts Debian's slapd (package slapd) on 127.0.0.1 with a database made afresh
# from seed.ldif. Called by ../../start.sh: bash stubs/Ldap/start.sh <run folder> [port]; the pid goes to
# <run folder>/slapd.pid. Without slapd on the machine it says so and does nothing.
set -uo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
run="$1"; port="${2:-389}"
command -v slapd >/dev/null 2>&1 || [ -x /usr/sbin/slapd ] || { echo "slapd is not installed: no directory for the console's import" >&2; exit 0; }
PATH="$PATH:/usr/sbin"
rm -rf "$run/ldap"; mkdir -p "$run/ldap"
sed -e "s#@HERE@#$here#g; s#@RUN@#$run#g; s#@PORT@#$port#g" "$here/slapd.conf.in" > "$run/slapd.conf"
slapadd -q -f "$run/slapd.conf" -l "$here/seed.ldif" || exit 1
# in the background, its operations (connections, binds, searches) logged to <run folder>/ldap.log
slapd -f "$run/slapd.conf" -h "ldap://127.0.0.1:$port/" -d stats >"$run/ldap.log" 2>&1 </dev/null &
for _ in $(seq 50); do [ -s "$run/slapd.pid" ] && break; sleep 0.1; done
[ -s "$run/slapd.pid" ] || { cat "$run/ldap.log"; exit 1; }
echo "directory: ldap://127.0.0.1:$port/dc=wellelia,dc=local (stubs/Ldap)"
