#!/bin/sh
# Installs what a new Debian machine lacks to build, run and test the suite:
# Mono (runs the .NET Framework 4.8 programs), Xvfb (their windows), PostgreSQL (behind the SQL Server stand-in),
# tzdata (Mexico's time zone), xdg-utils (opens the URLs the programs start), locales (Mexico's es_MX.UTF-8, which the
# starts and tests set as LANG: without it the C library falls back to 'C' and Mono's Encoding.Default is us-ascii).
# Then the machine settings a Windows machine gives the programs: the Windows time-zone ids the code names
# resolve to their IANA zones (a zone file of that name where Mono looks), and Windows' on-screen keyboard
# (c:\Windows\System32\Osk.exe, FreeVK.exe: Mono looks for /Windows/System32/...) is the stubs/Osk stand-in.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
need=""
command -v mono >/dev/null 2>&1 || need="$need mono-complete"
command -v xvfb-run >/dev/null 2>&1 || need="$need xvfb xauth"
[ -x /usr/lib/postgresql/15/bin/initdb ] || ls /usr/lib/postgresql/*/bin/initdb >/dev/null 2>&1 || need="$need postgresql"
[ -f /usr/share/zoneinfo/America/Mexico_City ] || need="$need tzdata"
command -v xdg-open >/dev/null 2>&1 || need="$need xdg-utils"
command -v locale-gen >/dev/null 2>&1 || need="$need locales"
if [ -n "$need" ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y $need
fi
if ! locale -a | grep -qx es_MX.utf8; then
    grep -q "^es_MX.UTF-8 UTF-8" /etc/locale.gen 2>/dev/null || echo "es_MX.UTF-8 UTF-8" >>/etc/locale.gen
    locale-gen
fi
ln -sfn America/Mexico_City "/usr/share/zoneinfo/Central Standard Time (Mexico)"
if [ ! -f /Windows/System32/FreeVK.exe ]; then
    dotnet build "$root/stubs/Osk/Osk.csproj" -v q >/dev/null
    mkdir -p /Windows/System32
    cp "$root/stubs/Osk/bin/Debug/net48/Osk.exe" /Windows/System32/Osk.exe
    cp "$root/stubs/Osk/bin/Debug/net48/Osk.exe" /Windows/System32/FreeVK.exe
fi
