#!/bin/bash
# Installs Mono and Xvfb, builds both parts, the stand-ins and the tests, and runs the tests.
set -e
cd "$(dirname "$0")"
if ! command -v mono-service >/dev/null || ! command -v xvfb-run >/dev/null; then
  apt-get update -qq
  apt-get install -y -qq --no-install-recommends mono-runtime libmono-system-windows-forms4.0-cil \
    libmono-system-runtime4.0-cil libmono-system-management4.0-cil libmono-system-web4.0-cil \
    libmono-system-serviceprocess4.0-cil mono-4.0-service xvfb trayer xdotool >/dev/null
fi
bash ./set-hosts.sh
dotnet build tests/Tests.vbproj -nologo -v q
dotnet build stubs/Servers/Servers.vbproj -nologo -v q
dotnet build stubs/HookClient/HookClient.vbproj -nologo -v q
cp /usr/lib/mono/4.5/mono-service.exe bin/
cd bin
export MONO_IOMAP=all
xvfb-run -a mono Tests.exe "$@"
