#!/bin/sh
# The README's one command: installs what is missing, builds the solution and runs every test under Xvfb,
# as tools/start.sh runs the programs: Mexican culture and time zone, `programfiles` filled with the
# install folder (tools/programfiles.sh), the connectivity probe through stubs/pacws' proxy.
set -e
cd "$(dirname "$0")/.."
sh tools/install.sh
dotnet build Suite.slnx
sh stubs/sqlserver/start
# the run leaves nothing behind: the SQL Server stand-in, and the SMTP sinks and pacws the tests start
trap 'for p in 2525 2537 2538 2539; do SMTP_SINK_PORT=$p sh stubs/smtp/stop; done; sh stubs/pacws/stop; sh stubs/sqlserver/stop' EXIT
export programfiles="$(sh tools/programfiles.sh)" LANG=es_MX.UTF-8 TZ=America/Mexico_City MONO_IOMAP=all DOTNET_CLI_UI_LANGUAGE=en
export http_proxy=http://127.0.0.1:${PACWS_PROXY_PORT:-8086} no_proxy=127.0.0.1,localhost
# one test project at a time: they share the stand-ins (SQL Server, pacws, SMTP ports) and drive folders;
# -noreset: Xvfb stays up between them (a reset as the last client leaves refuses the next one)
xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" dotnet test Suite.slnx --no-build -m:1
