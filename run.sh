#!/usr/bin/env bash
# bash run.sh       installs what is missing, builds and starts the program
# bash run.sh test  installs what is missing, builds and runs the tests
set -euo pipefail
cd "$(dirname "$0")"

# Mono runs the net48 build; Xvfb stands in where there is no display; the font draws Chinese text.
if ! dpkg -s mono-complete xvfb fonts-droid-fallback >/dev/null 2>&1; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete xvfb fonts-droid-fallback
fi

if [ -z "${DISPLAY:-}" ]; then
    n=99
    while [ -e /tmp/.X11-unix/X$n ] || [ -e /tmp/.X$n-lock ]; do n=$((n + 1)); done
    Xvfb :$n -screen 0 1024x768x24 >/dev/null 2>&1 &
    trap "kill $! 2>/dev/null" EXIT
    export DISPLAY=:$n
    sleep 1
    echo "No DISPLAY was set: started Xvfb on display $DISPLAY"
fi
export MONO_IOMAP=all PATH="$PWD/stubs:$PATH"

if [ "${1:-}" = test ]; then
    set +e
    out=$(dotnet test tests 2>&1)
    rc=$?
    echo "$out"
    echo "$out" | sed -n 's/.*Failed: *\([0-9]*\), Passed: *\([0-9]*\).*/tests: \2 passed, \1 failed/p'
    exit $rc
fi
dotnet build -nologo -v q src/part.vbproj
mono src/bin/Debug/net48/part.exe
