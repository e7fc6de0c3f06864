# SQL Server stand-in: paths shared by start, stop and sqlcmd (sourced, not run).
HERE=$(cd "$(dirname "$0")" && pwd)
ROOT=$(cd "$HERE/../.." && pwd)
DATA=${SQLSTANDIN_DATA:-$ROOT/.run/sqlserver}
PORT=${SQLSTANDIN_PORT:-1433}
PGBIN=/usr/lib/postgresql/15/bin
PGDATA_DIR=$DATA/pg
DLL=$HERE/bin/Debug/net10.0/SqlStandIn.dll
if [ "$(id -u)" = 0 ]; then AS_PG="runuser -u postgres --"; else AS_PG=""; fi
