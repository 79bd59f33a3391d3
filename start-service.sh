#!/bin/bash
# Starts the service bp.exe from the install folder bin/. mono-service.exe is copied beside it so
# that the service's Application.StartupPath (its InstallDirIS) is the install folder it shares
# with the program. WinForms calls in the service (Application.DoEvents while hashing) need an X
# display: without one it runs under Xvfb. It runs in the foreground; kill it (SIGTERM) to stop it (OnStop runs).
cd "$(dirname "$0")/bin"
cp /usr/lib/mono/4.5/mono-service.exe .
rm -f /tmp/bp.lock
if [ -z "$DISPLAY" ]; then XVFB="xvfb-run -a -n 100"; fi   # from :100 up: start.sh takes :99
MONO_IOMAP=all exec $XVFB mono mono-service.exe -l:/tmp/bp.lock bp.exe
