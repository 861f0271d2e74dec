#!/usr/bin/env bash
# ./run.sh test       install what is missing, build everything, run all tests
# ./run.sh interface  start InterfaceNet (under Xvfb where there is no screen)
# ./run.sh service    start SyncService under mono-service
set -euo pipefail
cd "$(dirname "$0")"
root=$PWD

install() {
    if ! command -v mono >/dev/null || ! command -v mono-service >/dev/null || ! command -v xvfb-run >/dev/null \
        || [ ! -d /usr/lib/mono/gac/System.Web.Services ] || [ ! -d /usr/lib/mono/gac/System.Windows.Forms ]; then
        apt-get update
        DEBIAN_FRONTEND=noninteractive apt-get install -y mono-devel mono-4.0-service \
            libmono-system-windows-forms4.0-cil libmono-system-web-services4.0-cil xvfb xauth
    fi
}

build() {
    dotnet build ZensaLioConnect.slnx -nologo -v quiet
}

gui() {
    if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a -s "-screen 0 1024x768x24" "$@"; fi
}

# The ZensaLio stand-in on port $1, keeping its data in $2; it stops when this script ends.
# Where one already listens on that port, that one is used.
start_zensalio() {
    (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null && return
    dotnet stubs/zensalio/bin/Debug/net10.0/ZensaLioStandIn.dll "$1" "$2" &
    pids="${pids:-} $!"
    trap "kill $pids 2>/dev/null" EXIT
    wait_port "$1"
}

# The SQL Server stand-in on port $1, keeping its databases in folder $2, for login $3 / $4.
start_sqlserver() {
    (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null && return
    dotnet stubs/sqlserver/bin/Debug/net10.0/SqlServerStandIn.dll "$@" &
    pids="${pids:-} $!"
    trap "kill $pids 2>/dev/null" EXIT
    wait_port "$1"
}

wait_port() {
    for _ in $(seq 100); do
        (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null && return
        sleep 0.2
    done
    echo "nothing listens on port $1" >&2
    exit 1
}

export MONO_IOMAP=all

case "${1:-}" in
test)
    install
    build
    data=$(mktemp -d)
    export ZENSALIO_DATA="$data/zensalio.xml" MONO_EVENTLOG_TYPE="local:$data/eventlog"
    start_zensalio 18081 "$ZENSALIO_DATA"
    start_sqlserver 14330 "$data/sqlserver" sa 'Stand-in#1'
    xvfb-run -a -s "-screen 0 1024x768x24" mono Tests/bin/Debug/net48/Tests.exe "${2:-}"
    ;;
interface)
    install
    build
    mkdir -p .standins
    start_zensalio 8081 "$root/.standins/zensalio.xml"
    start_sqlserver 1433 "$root/.standins/sqlserver" sa 'Eldelix#1'
    cd 003_InterfaceNet/src/bin/Debug/net48
    gui mono InterfaceNet.exe
    ;;
service)
    install
    build
    mkdir -p .standins
    start_zensalio 8081 "$root/.standins/zensalio.xml"
    start_sqlserver 1433 "$root/.standins/sqlserver" sa 'Eldelix#1'
    mkdir -p .standins/eventlog
    export MONO_EVENTLOG_TYPE="local:$root/.standins/eventlog"
    cd 004_SyncService/src/bin/Debug/net48
    mono-service --no-daemon SyncService.exe
    ;;
*)
    sed -n '2,4p' "$0"
    exit 2
    ;;
esac
