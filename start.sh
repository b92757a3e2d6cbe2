#!/usr/bin/env bash
# Builds and starts QualeTor with the vendor server stand-in (licence server, downloads, camera) on
# this machine. Arguments go to the program: -devicename:"NAME" -command:"COMMAND" for one command.
set -euo pipefail
cd "$(dirname "$0")"
port=${STANDIN_PORT:-8089}
dotnet build stubs/VendorServer/VendorServer.vbproj -nologo -v q
dotnet build src/QualeTor.vbproj -nologo -v q
mono stubs/VendorServer/bin/Debug/net48/VendorServer.exe "$port" > stubs/VendorServer/bin/VendorServer.log 2>&1 &
standin=$!
trap 'kill $standin' EXIT
for _ in $(seq 30); do (echo > "/dev/tcp/127.0.0.1/$port") 2>/dev/null && break; sleep 1; done
export MONO_IOMAP=all http_proxy=http://127.0.0.1:$port
if [ -n "${DISPLAY:-}" ]; then
  mono src/bin/Debug/net48/QualeTor.exe "$@"
else
  xvfb-run -a mono src/bin/Debug/net48/QualeTor.exe "$@"
fi
