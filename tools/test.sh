#!/bin/sh
# The README's one command: installs what is missing, builds the solution and runs every test under Xvfb.
set -e
cd "$(dirname "$0")/.."
sh tools/install.sh
dotnet build Suite.slnx
sh stubs/sqlserver/start
MONO_IOMAP=all xvfb-run -a dotnet test Suite.slnx --no-build
