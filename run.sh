#!/usr/bin/env bash
# Starts one program the way a user would, from one folder that holds both (run/, or RUN_DIR):
#   ./run.sh belnoria [BETA|UPDATE|ERROR]    the launcher, Belnoria.exe
#   ./run.sh prododuu                        the updater, PRODODUU.exe
# with the stand-ins from stubs/: the update server on 127.0.0.1 (UPDATE_SERVER_PORT, 8642) as the
# programs' http_proxy, Steam (stubs/steam.sh, entered in Mono's registry as Steam's installer
# would) and winsvr32 (libwinsvr32.so). Uses Xvfb where there is no display.
set -e
cd "$(dirname "$0")"
[ -n "${DISPLAY:-}" ] || exec xvfb-run -a "$0" "$@"
top=$PWD run=${RUN_DIR:-$PWD/run} port=${UPDATE_SERVER_PORT:-8642}
case "$1" in belnoria) exe=Belnoria.exe ;; prododuu) exe=PRODODUU.exe ;; *) sed -n '2,4p' "$0"; exit 2 ;; esac
shift

dotnet build -nologo -v q -clp:ErrorsOnly 001_MellaVik/src >/dev/null
dotnet build -nologo -v q -clp:ErrorsOnly 002_BelnoriaUU/src >/dev/null
# A program started from the folder may still run: a changed file replaces the one it has open, an
# unchanged one stays.
put() { cmp -s "$1" "$2" || cp --remove-destination "$1" "$2"; }
mkdir -p "$run"
for f in 001_MellaVik/src/bin/Debug/net48/* 002_BelnoriaUU/src/bin/Debug/net48/*; do put "$f" "$run/${f##*/}"; done
gcc -shared -fPIC -o "$run/libwinsvr32.tmp" stubs/winsvr32.c
put "$run/libwinsvr32.tmp" "$run/libwinsvr32.so"

# The update server's folder: the files the list names, the list encrypted with version.ini by
# FileSystem.Encrypt, a blank ad.gif, and the Belnoria.exe just built for PRODODUU.exe. Where the
# port answers, an earlier run.sh serves them and keeps serving until all programs have ended.
if ! (echo > /dev/tcp/127.0.0.1/$port) 2>/dev/null; then
    site=$run/server
    rm -rf "$site" && cp -r stubs/server "$site"
    cp "$run/Belnoria.exe" "$site/updater/client/"
    base64 -d <<< R0lGODlhAQABAIAAAP///wAAACH5BAEAAAAALAAAAAABAAEAAAICRAEAOw== > "$site/updater/ad.gif"
    cp stubs/filedownloads.txt "$site/updater/client/filedownloads.tmp"
    (cd "$site/updater/client" && csharp -r:"$run/Belnoria.exe" -e 'new MellaVik.FileSystem().Encrypt("filedownloads.tmp");')
    python3 stubs/update_server.py "$site" "$port" 2>>"$run/server.log" & server=$!
    trap 'while pgrep -x Belnoria >/dev/null; do sleep 1; done; kill $server' EXIT
    until (echo > /dev/tcp/127.0.0.1/$port) 2>/dev/null; do sleep 0.2; done
fi

steam=$HOME/.mono/registry/CurrentUser/software/valve/steam
mkdir -p "$steam"
echo "<values><value name=\"SteamExe\" type=\"string\">$top/stubs/steam.sh</value></values>" > "$steam/values.xml"

# Mono names another process after its runtime's file, not after its assembly, so the programs run
# on a copy of the runtime named Belnoria (a program that they start runs on it too): the launcher's
# duplicate check and PRODODUU.exe's wait then find the launcher. Python adopts the programs that
# outlive the one that started them and reaps each at once when it ends, as Windows forgets an ended
# process; it returns when all have ended. The server stops when no program named Belnoria runs.
put /usr/bin/mono-sgen "$run/Belnoria"
cd "$run"
export MONO_IOMAP=all http_proxy=http://127.0.0.1:$port
python3 -c '
import ctypes, os, subprocess, sys
ctypes.CDLL(None).prctl(36, 1)  # PR_SET_CHILD_SUBREAPER
subprocess.Popen(sys.argv[1:])
while True:
    try:
        os.wait()
    except ChildProcessError:
        break' ./Belnoria "$exe" "$@"
