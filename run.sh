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

export MONO_IOMAP=all

case "${1:-}" in
test)
    install
    build
    runner=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')nunit.consolerunner/3.16.3/tools/nunit3-console.exe
    status=0
    xvfb-run -a -s "-screen 0 1024x768x24" mono "$runner" Tests/bin/Debug/net48/Tests.dll \
        --inprocess --work=Tests/bin --noheader | tee Tests/bin/console.txt || status=$?
    grep -o 'Passed: [0-9]*, Failed: [0-9]*' Tests/bin/console.txt | sed 's/Passed: \([0-9]*\), Failed: \([0-9]*\)/\1 passed, \2 failed/'
    exit $status
    ;;
interface)
    install
    build
    cd 003_InterfaceNet/src/bin/Debug/net48
    gui mono InterfaceNet.exe
    ;;
service)
    install
    build
    cd 004_SyncService/src/bin/Debug/net48
    exec mono-service --no-daemon SyncService.exe
    ;;
*)
    sed -n '2,4p' "$0"
    exit 2
    ;;
esac
