#!/bin/sh
# Starts one program of the suite under Xvfb, as installed: sh tools/start.sh RfcCnf|AlroNo|CydaVik
# It works in the caller's folder, whose first letter is its drive: /X for /X/...; it runs from its install folder on
# that drive as on Windows, `programfiles` = /X/Program Files (filled by tools/programfiles.sh)
# + \Sistemas SIERRA\Facturación Rfc; its <drive>\SierraDocs is /X/SierraDocs (the kiosk's blank payment buttons,
# install/SierraDocs, go there) and the drive has a Windows\System32 folder as a Windows drive does.
# It runs as on a Mexican machine (LANG=es_MX.UTF-8, TZ=America/Mexico_City); its connectivity probe
# (a GET of http://www.google.com/) goes through the proxy of stubs/pacws, the rest of 127.0.0.1 directly.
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
dotnet build "$root/stubs/QRCode/QRCode.csproj" -v q
if [ -n "$standins" ]; then
    for s in sqlserver pacws smtp; do
        if [ -f "$root/stubs/$s/start" ]; then sh "$root/stubs/$s/start"; fi
    done
fi
pf=$(sh "$root/tools/programfiles.sh")
drive=$(pwd | cut -c1-2)
mkdir -p "$drive/SierraDocs" "$drive/Windows/System32"
cp -rn "$root/install/SierraDocs/." "$drive/SierraDocs/"
export programfiles="$pf" LANG=es_MX.UTF-8 TZ=America/Mexico_City MONO_IOMAP=all
export http_proxy=http://127.0.0.1:${PACWS_PROXY_PORT:-8086} no_proxy=127.0.0.1,localhost
exec xvfb-run -a mono "$pf/Sistemas SIERRA/Facturación Rfc/$1.exe"
