#!/bin/sh
# Fills the install folder the programs read as %programfiles%\Sistemas SIERRA\Facturación Rfc:
# <$1, else .run/programfiles>/Sistemas SIERRA/Facturación Rfc = install/* (but install/SierraDocs, which
# belongs in the documents folder) + the built programs (as AlroNo.Exe / CydaVik.Exe too, the names the
# code reads their version from) + the host-program stand-ins QRCode.exe and notepad.exe / FreeVK.exe
# (stubs/Osk). Prints the folder to set `programfiles` to.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
pf=${1:-$root/.run/programfiles}
dest="$pf/Sistemas SIERRA/Facturación Rfc"
mkdir -p "$dest"
for d in "$root"/install/*; do
    [ "$(basename "$d")" = SierraDocs ] || cp -rL "$d" "$dest/"
done
for p in 001_RfcCnf/src 002_AlroNo/src 004_CydaVik/src stubs/QRCode; do
    if [ -d "$root/$p/bin/Debug/net48" ]; then
        cp -rlf "$root/$p/bin/Debug/net48/." "$dest/" 2>/dev/null || cp -rf "$root/$p/bin/Debug/net48/." "$dest/"
    fi
done
for n in AlroNo CydaVik; do
    if [ -f "$dest/$n.exe" ]; then cp "$dest/$n.exe" "$dest/$n.Exe"; fi
done
osk=$root/stubs/Osk/bin/Debug/net48/Osk.exe
if [ -f "$osk" ]; then cp "$osk" "$dest/notepad.exe"; cp "$osk" "$dest/FreeVK.exe"; fi
echo "$pf"
