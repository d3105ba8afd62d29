#!/usr/bin/env bash
# Starts the built program (build first with build.sh or `cd src && dotnet build`).
# Needs the local MariaDB with db/schema.sql loaded (mysql < db/schema.sql).
set -e
cd "$(dirname "$0")/src/bin/Debug/net48"
export MONO_IOMAP=all
if [ -z "$DISPLAY" ]; then
  exec xvfb-run -a mono App.exe "$@"
else
  exec mono App.exe "$@"
fi
