#!/usr/bin/env bash
# Starts GalnoTix as a user runs it: the SQL Server stand-in on 127.0.0.1:1433 (a new database
# gets schema.sql and sample.sql), a static web server on 127.0.0.1:8080 serving handheld/web,
# and the program under Mono in handheld/, the folder that stands for the handheld's root.
# Build first: dotnet build GalnoTix.slnx
set -eu
cd "$(dirname "$0")"
root=handheld
mkdir -p "$root/windows" "$root/web"
cp stubs/iexplore/bin/Debug/net48/iexplore.exe "$root/windows/"
[ -f "$root/galnotix.db" ] || cat GalnoTix/src/Database/schema.sql GalnoTix/src/Database/sample.sql > "$root/new.sql"
dotnet stubs/SqlServerStandIn/bin/Debug/net10.0/SqlServerStandIn.dll 1433 "$root/galnotix.db" "$root/new.sql" & sql=$!
python3 -m http.server 8080 --bind 127.0.0.1 --directory "$root/web" >/dev/null 2>&1 & web=$!
trap 'kill $sql $web' EXIT
sleep 2
cd "$root"
MONO_IOMAP=all mono ../GalnoTix/src/bin/Debug/net48/GalnoTix.exe
