#!/bin/sh
# Starts one program of the suite under Xvfb: sh tools/start.sh RfcCnf|AlroNo|CydaVik
# The program works in the caller's folder: its <drive>\SierraDocs is /<first letter of that folder>/SierraDocs.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
case "$1" in
    RfcCnf) dir=001_RfcCnf/src ;;
    AlroNo) dir=002_AlroNo/src; standins=1 ;;
    CydaVik) dir=004_CydaVik/src; standins=1 ;;
    *) echo "usage: $0 RfcCnf|AlroNo|CydaVik" >&2; exit 2 ;;
esac
sh "$root/tools/install.sh"
dotnet build "$root/$dir/$1.vbproj"
if [ -n "$standins" ]; then
    for s in sqlserver pacws smtp; do
        if [ -f "$root/stubs/$s/start" ]; then sh "$root/stubs/$s/start"; fi
    done
fi
MONO_IOMAP=all exec xvfb-run -a mono "$root/$dir/bin/Debug/net48/$1.exe"
