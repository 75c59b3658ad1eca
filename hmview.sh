#!/usr/bin/env bash
# ./hmview.sh test  - builds the module and runs its tests on a database made for the run.
# ./hmview.sh start - starts the module through the example host, on the database hmview.
# Installs Mono, Xvfb, a window manager and MariaDB from Debian where they are missing, starts
# MariaDB, loads src/schema.sql and starts the web API stand-in (stubs/) in the background.
set -euo pipefail
cd "$(dirname "$0")"
mode=${1:-test}

missing=""
for tool in mono:mono-devel xvfb-run:xvfb xauth:xauth matchbox-window-manager:matchbox-window-manager mariadb:mariadb-server; do
    command -v "${tool%%:*}" >/dev/null || missing="$missing ${tool#*:}"
done
if [ -n "$missing" ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing >/dev/null
fi
mariadb-admin ping >/dev/null 2>&1 || service mariadb start >/dev/null

if [ "$mode" = test ]; then db=hmview_test; port=${HM_API_PORT:-5082}; else db=hmview; port=${HM_API_PORT:-5081}; fi
password=${HM_DB_PASSWORD:-hmview}
[ "$mode" = test ] && mariadb -e "DROP DATABASE IF EXISTS $db"
mariadb -e "CREATE DATABASE IF NOT EXISTS $db;
    CREATE USER IF NOT EXISTS 'hmview'@'localhost';
    ALTER USER 'hmview'@'localhost' IDENTIFIED BY '$password';
    GRANT ALL ON $db.* TO 'hmview'@'localhost';"
mariadb "$db" < src/schema.sql
export HM_DB="Server=localhost;Database=$db;User ID=hmview;Password=$password"
export HM_API="http://127.0.0.1:$port/"

dotnet build -nologo -v q stubs/WebAPIStub.vbproj
mono stubs/bin/Debug/net48/WebAPIStub.exe "$HM_API" "$HM_DB" &
stub=$!
trap 'kill $stub 2>/dev/null' EXIT
for _ in $(seq 50); do (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null && break; sleep 0.2; done

if [ "$mode" = test ]; then
    dotnet build -nologo -v q tests
    xvfb-run -a sh -c 'matchbox-window-manager & sleep 1; dotnet test --no-build tests'
else
    dotnet build -nologo -v q example
    set -- mono example/bin/Debug/net48/HMViewAppsHost.exe "${HM_MENU:-Appointments}" "${HM_COMPANY:-Hospital}" \
        "${HM_USER:-admin}" "${HM_ACCESS:-1111}" "${HM_FORMPARA:-}" MariaDB "$HM_DB" "$HM_API"
    if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a "$@"; fi
fi
