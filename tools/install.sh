#!/bin/sh
# Installs what a new Debian machine lacks to build, run and test the suite:
# Mono (runs the .NET Framework 4.8 programs), Xvfb (their windows), PostgreSQL (behind the SQL Server stand-in).
set -e
need=""
command -v mono >/dev/null 2>&1 || need="$need mono-complete"
command -v xvfb-run >/dev/null 2>&1 || need="$need xvfb xauth"
[ -x /usr/lib/postgresql/15/bin/initdb ] || ls /usr/lib/postgresql/*/bin/initdb >/dev/null 2>&1 || need="$need postgresql"
if [ -n "$need" ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y $need
fi
