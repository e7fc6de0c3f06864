#!/bin/sh
# Fills the install folder the programs read as %programfiles%, as a Windows install does on the drive of the
# working folder: <$1, else <first letter of the working folder>/Program Files> (C:\Program Files on Windows), so
# that after a ChDir into it Mid(CurDir, 1, 2) is still that drive. Under it:
# - Sistemas SIERRA/Facturación Rfc = install/* (but install/SierraDocs, which belongs in the documents folder) +
#   the built programs (as AlroNo.Exe / CydaVik.Exe too, the names the code reads their version from) + the
#   host-program stand-ins QRCode.exe and notepad.exe / FreeVK.exe (stubs/Osk);
# - Utilerias SIERRA/Utilerias de Base de Datos SQL = the suite's utilities the menus start, Calc.exe, SieCxi.exe
#   and notepad.exe (the stubs/Osk stand-in).
# Prints the folder to set `programfiles` to.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
pf=${1:-$(pwd | cut -c1-2)/Program Files}
dest="$pf/Sistemas SIERRA/Facturación Rfc"
uti="$pf/Utilerias SIERRA/Utilerias de Base de Datos SQL"
mkdir -p "$dest" "$uti"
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
if [ -f "$osk" ]; then
    for n in "$dest/notepad.exe" "$dest/FreeVK.exe" "$uti/Calc.exe" "$uti/SieCxi.exe" "$uti/notepad.exe"; do cp "$osk" "$n"; done
fi
echo "$pf"
