#!/usr/bin/env bash
# Builds both programs and runs every test under Mono. Needs a display: xvfb-run -a bash test.sh
# where there is none. UPDATE_SERVER_PORT sets the stand-in update server's port.
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build -nologo -v q -clp:ErrorsOnly 001_MellaVik/tests && dotnet build -nologo -v q -clp:ErrorsOnly 002_BelnoriaUU/tests || exit 1

export UPDATE_SERVER_ROOT=$(mktemp -d) port=${UPDATE_SERVER_PORT:-8642}
python3 stubs/update_server.py "$UPDATE_SERVER_ROOT" "$port" 2>/dev/null & server=$!
trap 'kill $server; rm -rf "$UPDATE_SERVER_ROOT"' EXIT
until (echo > /dev/tcp/127.0.0.1/$port) 2>/dev/null; do sleep 0.2; done
export http_proxy=http://127.0.0.1:$port

status=0
for tests in 001_MellaVik/tests/bin/Debug/net48/MellaVik.Tests.dll 002_BelnoriaUU/tests/bin/Debug/net48/BelnoriaUU.Tests.dll; do
    (cd "$(dirname "$tests")" && timeout 600 mono xunit.console.exe "$(basename "$tests")" -noshadow -parallel none) || status=1
done
exit $status
