#!/usr/bin/env bash
# Builds and starts the program under Mono (Xvfb when there is no display).
# Needs the local MariaDB with db/schema.sql loaded (mysql < db/schema.sql).
set -e
cd "$(dirname "$0")"
dotnet build src/App.vbproj -nologo -v q -clp:ErrorsOnly
cd src/bin/Debug/net48
export MONO_IOMAP=all
if [ -z "$DISPLAY" ]; then
  exec xvfb-run -a mono App.exe "$@"
else
  exec mono App.exe "$@"
fi
