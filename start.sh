#!/usr/bin/env bash
# Starts the program on this machine: builds it, starts the stand-in SQL Server on a free loopback port
# with the program's database file (made from Database/CreateDatabase.sql when new, with the current
# login as an Admin user), writes the settings file the program reads with a connection string pointing
# at that server, and runs the program under Mono (with a virtual display when there is none).
# Usage: bash start.sh [screen]    screen: the class name of a screen, frmJobsView1 when none is given.
set -euo pipefail
cd "$(dirname "$0")"
src=ValtatiaResourceManagementSystem/src
data="${XDG_DATA_HOME:-$HOME/.local/share}/Valtatia/ResourceManagementSystem"
mkdir -p "$data"
dotnet build $src/ValtatiaResourceManagementSystem.vbproj -nologo -v q -clp:ErrorsOnly
dotnet build stubs/SqlServer/SqlServer.csproj -nologo -v q -clp:ErrorsOnly -o "$data/server"
login=${USER:-$(id -un)}
cat > "$data/seed.sql" <<SQL
INSERT INTO [tbUsers] ([UserID], [RoleID], [Username], [IsActive], [CreatedDate]) VALUES (newid(), 1, '${login//\'/\'\'}', 1, getdate());
SQL
port=$(python3 -c 'import socket; s = socket.socket(); s.bind(("127.0.0.1", 0)); print(s.getsockname()[1])')
dotnet "$data/server/SqlServer.dll" "$port" "$data/ResourceManagement.db" \
  $src/Database/CreateDatabase.sql "$data/seed.sql" > "$data/server.log" 2>&1 &
server=$!
trap 'kill $server 2>/dev/null' EXIT
for _ in $(seq 1 100); do grep -q listening "$data/server.log" && break; sleep 0.2; done
cat > "$data/settings.xml" <<XML
<?xml version="1.0"?>
<clsSettings xmlns:xsi="http://www.w3.org/2001/XMLSchema-instance" xmlns:xsd="http://www.w3.org/2001/XMLSchema">
  <ConnectionString>Data Source=127.0.0.1,$port;Initial Catalog=ValtatiaResourceManagementSystem;User ID=sa;Password=local</ConnectionString>
</clsSettings>
XML
export MONO_IOMAP=all
run=(mono $src/bin/Debug/net48/ValtatiaResourceManagementSystem.exe "$@")
if [ -z "${DISPLAY:-}" ]; then run=(xvfb-run -a "${run[@]}"); fi
"${run[@]}"
