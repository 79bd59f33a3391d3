#!/bin/bash
# Starts the program as a user would: server names on this machine, the server stand-ins, a
# notification area for the tray icons (under Xvfb when there is no display), then melledor.exe.
cd "$(dirname "$0")"
bash ./set-hosts.sh
mkdir -p bin/Quarantine/Cleanup bin/Updates   # folders the installer lays out
(cd bin/servers && exec mono stub-servers.exe scangate updates licence) &
if [ -z "$DISPLAY" ]; then
  export DISPLAY=:99
  Xvfb :99 -screen 0 1280x1024x24 & sleep 1
fi
trayer --edge bottom --align right --widthtype pixel --width 100 --height 24 --transparent false &
sleep 1
export Temp="${TMPDIR:-/tmp}"   # as Windows sets it: the quick scan looks there
[ "$(id -u)" != 0 ] && export MONO_REGISTRY_PATH="$HOME/.mono/machine-registry"
cd bin && MONO_IOMAP=all exec mono melledor.exe "$@"
