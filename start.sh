#!/bin/bash
# Starts the program on this machine in a real window, with its stand-ins: builds it for Mono with
# the stand-ins of stubs/, points the broadcast address at this machine, starts two devices
# (127.0.0.2 takes the settings, 127.0.0.3 refuses them), links the browser stand-in under the
# devices' page names, and runs the program in the folder run/ on the Xvfb display :99 (started
# when DISPLAY is not set), in French, with paths with \ mapped.
set -e
cd "$(dirname "$0")"
mkdir -p stubs/bin run/http:
gcc -shared -fPIC -o stubs/bin/libNetApi32.so stubs/NetApi32.c
dotnet build src -p:ForMono=true -nologo -v q
dotnet build stubs/Device -nologo -v q
sed -i 's/255\.255\.255\.255/127.255.255.255/' src/bin/Debug/net48/ConfigurerTeamBox.exe.config
if [ -z "${DISPLAY:-}" ]; then
    Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    export DISPLAY=:99
    sleep 2
fi
mono stubs/Device/bin/Debug/net48/Device.exe 127.0.0.2 TB-A 4.1 Cuisine &
mono stubs/Device/bin/Debug/net48/Device.exe 127.0.0.3 TB-B 4.2 Salle --refuse &
trap 'kill $(jobs -p) 2>/dev/null' EXIT
for device in 127.0.0.2 127.0.0.3; do
    ln -sf "$PWD/stubs/xdg-open" "run/http:/$device"
done
export LANG=fr_FR.UTF-8 MONO_IOMAP=all LD_LIBRARY_PATH="$PWD/stubs/bin" PATH="$PWD/stubs:$PATH"
cd run
mono ../src/bin/Debug/net48/ConfigurerTeamBox.exe "$@"
