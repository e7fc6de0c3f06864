# SQL Server stand-in: paths shared by start, stop and sqlcmd (sourced, not run).
HERE=$(cd "$(dirname "$0")" && pwd)
ROOT=$(cd "$HERE/../.." && pwd)
DATA=${SQLSTANDIN_DATA:-$ROOT/.run/sqlserver}
PORT=${SQLSTANDIN_PORT:-1433}
PGBIN=/usr/lib/postgresql/15/bin
PGDATA_DIR=$DATA/pg
mkdir -p "$DATA"
DLL=$HERE/bin/Debug/net10.0/SqlStandIn.dll
if [ "$(id -u)" = 0 ]; then AS_PG="runuser -u postgres --"; else AS_PG=""; fi
# PostgreSQL runs as postgres when started by root: if that user cannot reach the data folder
# (a checkout under /root, say), the cluster goes to a folder of its own under /var/tmp.
if [ -n "$AS_PG" ] && ! runuser -u postgres -- test -x "$DATA" 2>/dev/null; then
    PGDATA_DIR=/var/tmp/sqlstandin-$(echo "$DATA" | cksum | cut -d' ' -f1)/pg
fi
