#!/bin/sh
# Starts/stops the test LDAP directory (OpenLDAP slapd) on loopback, as the current user.
#   tests/ldap/slapd.sh start   fresh data folder, seed.ldif loaded, prints the LDAP path base
#   tests/ldap/slapd.sh stop    kills the slapd started here, by the pid in its pid file
# Settings: LDAP_PORT (default 3890), LDAP_DATA (default /tmp/talrorix-ldap-$LDAP_PORT),
# LDAP_ANON_WRITE=1 lets anonymous users write too (for blocks that open a path with no credentials).
# Bind DN cn=admin,dc=example,dc=test, password secret; anonymous users may read.
set -e
here=$(cd "$(dirname "$0")" && pwd)
port=${LDAP_PORT:-3890}
data=${LDAP_DATA:-/tmp/talrorix-ldap-$port}
url=ldap://127.0.0.1:$port
pidfile=$data/slapd.pid

stop() {
	[ -f "$pidfile" ] || return 0
	pid=$(cat "$pidfile")
	if kill "$pid" 2>/dev/null; then
		i=0
		while kill -0 "$pid" 2>/dev/null && [ $i -lt 50 ]; do sleep 0.1; i=$((i+1)); done
	fi
	rm -f "$pidfile"
}

case "$1" in
start)
	stop
	rm -rf "$data"
	mkdir -p "$data/db"
	sed -e "s|@DATA@|$data|g" -e "s|@MODDIR@|${LDAP_MODDIR:-/usr/lib/ldap}|g" \
		"$here/slapd.conf" > "$data/slapd.conf"
	if [ "$LDAP_ANON_WRITE" = 1 ]; then
		sed -i -e 's/^\tby \* read$/\tby * write/' -e 's/^database\tmdb$/allow update_anon\n&/' "$data/slapd.conf"
	fi
	slapd -f "$data/slapd.conf" -h "$url/" || { echo "slapd did not start on $url" >&2; exit 1; }
	i=0
	until ldapsearch -x -H "$url" -b "" -s base >/dev/null 2>&1; do
		i=$((i+1))
		if [ $i -ge 100 ]; then echo "slapd did not answer on $url" >&2; exit 1; fi
		sleep 0.1
	done
	ldapadd -x -H "$url" -D "cn=admin,dc=example,dc=test" -w secret -f "$here/seed.ldif" >/dev/null
	echo "LDAP://127.0.0.1:$port/dc=example,dc=test"
	;;
stop)
	stop
	;;
*)
	echo "usage: $0 start|stop" >&2
	exit 2
	;;
esac
