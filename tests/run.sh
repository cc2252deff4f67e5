#!/usr/bin/env bash
# Builds the program, the stand-ins and the tests, starts the stand-in SQL Server on a free loopback
# port with a fresh database made from Database/CreateDatabase.sql, runs every test under Mono (with a
# virtual display), then ends the server. Extra arguments go to the xunit runner (e.g. -class NAME).
set -euo pipefail
cd "$(dirname "$0")/.."
root=$(pwd)
dotnet build tests/ValtatiaResourceManagementSystem.Tests.vbproj -nologo -v q -clp:ErrorsOnly
work=$(mktemp -d)
server=
trap '[ -n "$server" ] && kill "$server" 2>/dev/null; rm -rf "$work"' EXIT
if [ -f stubs/SqlServer/SqlServer.csproj ]; then
  dotnet build stubs/SqlServer/SqlServer.csproj -nologo -v q -clp:ErrorsOnly -o "$work/server"
  export VRMS_SQLSERVER_DLL="$work/server/SqlServer.dll"
  port=$(python3 -c 'import socket; s = socket.socket(); s.bind(("127.0.0.1", 0)); print(s.getsockname()[1])')
  dotnet "$work/server/SqlServer.dll" "$port" "$work/test.db" \
    ValtatiaResourceManagementSystem/src/Database/CreateDatabase.sql > "$work/server.log" 2>&1 &
  server=$!
  for _ in $(seq 1 100); do grep -q listening "$work/server.log" && break; sleep 0.2; done
  export VRMS_CONNECTION_STRING="Data Source=127.0.0.1,$port;Initial Catalog=ValtatiaResourceManagementSystem;User ID=sa;Password=test"
fi
export XDG_DATA_HOME="$work/data"
packages=$(dotnet nuget locals global-packages --list | sed 's/^[^:]*: *//')
export MONO_IOMAP=all
# Mono keeps the file dialogs' last folder under the home folder, and a save dialog that starts in a
# folder since removed does not close on Save; each run has a home folder of its own.
export HOME="$work/home"
mkdir "$HOME"
xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/bin/Debug/net48/ValtatiaResourceManagementSystem.Tests.dll -parallel none -noshadow "$@"
