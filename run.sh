#!/usr/bin/env bash
# ./run.sh test | soundmanager | example FOLDER  (see README.md)
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1

install() {
    local missing=()
    for package in mono-devel libmono-system-windows-forms4.0-cil xvfb xauth gcc; do
        dpkg -s "$package" >/dev/null 2>&1 || missing+=("$package")
    done
    if [ ${#missing[@]} -gt 0 ]; then
        apt-get update -q
        DEBIAN_FRONTEND=noninteractive apt-get install -y -q "${missing[@]}"
    fi
}

build() {
    install
    # The device keeps coredll.dll in \Windows; Mono finds it for a Declare beside the assemblies.
    gcc -shared -fPIC -O2 -Wall -o stubs/coredll/libcoredll.so stubs/coredll/coredll.c -lgdiplus
    mkdir -p /Windows
    cp stubs/coredll/libcoredll.so /Windows/Coredll.dll
    for project in "$@"; do
        dotnet build -nologo -v q "$project"
    done
}

case "${1:-}" in
test)
    build 001_FileDialogs/tests 002_SoundManager/tests 001_FileDialogs/example
    runner=$(ls "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
    xvfb-run -a mono "$runner" \
        001_FileDialogs/tests/bin/Debug/net48/FileDialogs.Tests.dll \
        002_SoundManager/tests/bin/Debug/net48/SoundManager.Tests.dll -noshadow -parallel none
    ;;
soundmanager)
    build 002_SoundManager/src
    mono 002_SoundManager/src/bin/Debug/net48/SoundManager.exe
    ;;
example)
    build 001_FileDialogs/example
    mono 001_FileDialogs/example/bin/Debug/net48/Example.exe "$2"
    ;;
*)
    echo "usage: ./run.sh test | soundmanager | example FOLDER" >&2
    exit 2
    ;;
esac
