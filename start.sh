#!/bin/bash
# Builds the program, starts the federation's stand-in and runs the program under Xvfb from run/.
# Screen: DISPLAY (default :99); look at it with `import -window root -display :99 shot.png`.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/SaisieFeuilleHand.vbproj -nologo -v q -clp:ErrorsOnly
[ -f stubs/Federation/setup.sh ] && bash stubs/Federation/setup.sh start
export DISPLAY=${DISPLAY:-:99}
if ! xdpyinfo >/dev/null 2>&1; then
    Xvfb "$DISPLAY" -screen 0 1600x1000x24 >/dev/null 2>&1 &
    sleep 1
    # a window manager gives the program's windows their title bars and close boxes
    openbox >/dev/null 2>&1 &
fi
# A program killed earlier leaves its single-instance pipe behind, which Mono's next start trips on.
pgrep -f SaisieFeuilleHand.exe >/dev/null || rm -f /tmp/CoreFxPipe_*
mkdir -p run
cd run
LANG=fr_FR.UTF-8 LC_ALL=fr_FR.UTF-8 exec mono ../src/bin/Debug/net48/SaisieFeuilleHand.exe "$@"
