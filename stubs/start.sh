#!/usr/bin/env bash
# Starts the stand-ins (FPLM server on https://localhost:8443, AFTN gateway on 127.0.0.1:25) and
# the client against them. Without a display it starts Xvfb on :99. Arguments go to the client
# (the licence key; none: demo mode).
set -e
cd "$(dirname "$0")/.."
bash stubs/setup-tls.sh
dotnet build stubs/FPLMStubs.vbproj -nologo -v q
if [ -z "$DISPLAY" ]; then
  Xvfb :99 -screen 0 1280x900x24 >/dev/null 2>&1 &
  export DISPLAY=:99
fi
mono stubs/bin/Debug/net48/FPLMStubs.exe 8443 &
trap 'kill $!' EXIT
sleep 2
FPLM_SERVER=https://localhost:8443/interface/fplm_v20.asmx mono src/bin/Debug/net48/FPLMClient.exe "$@"
