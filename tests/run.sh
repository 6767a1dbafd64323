#!/bin/bash
# Builds the program for Mono, the stand-ins and the tests, then runs the tests under Mono, with a
# display (Xvfb :99 is started when DISPLAY is not set), the French culture the masked address
# boxes are made for, paths with \ mapped, and the stand-ins of stubs/ found first.
set -e
cd "$(dirname "$0")/.."
mkdir -p stubs/bin
gcc -shared -fPIC -o stubs/bin/libNetApi32.so stubs/NetApi32.c
dotnet build tests -p:ForMono=true -nologo -v q
if [ -z "${DISPLAY:-}" ]; then
    Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    export DISPLAY=:99
    sleep 2
fi
export LANG=fr_FR.UTF-8 MONO_IOMAP=all LD_LIBRARY_PATH="$PWD/stubs/bin" PATH="$PWD/stubs:$PATH"
runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
# A trust store of its own for Mono, where the update test puts its FTP server's certificate.
export XDG_CONFIG_HOME="$(mktemp -d)"
cd tests/bin/Debug/net48
mono "$runner" Tests.dll -noshadow
