#!/bin/sh
# Stand-in for the ELRELIO-WIM board on a serial port: joins the board program (Board.exe, which
# plays the board on its standard input/output) to a pseudo-terminal <workdir>/COM<n> with socat,
# in the foreground (callers background it). Builds what is missing first: bin/Board.exe and
# bin/modemshim.so (the cable's modem lines, for LD_PRELOAD into the program and the tests).
#   board.sh <workdir> <n> [board settings...]   settings: see the top of Board.vb
#   board.sh --build                             only build; prints the shim's path
set -e
here=$(cd "$(dirname "$0")" && pwd)
bin=$here/bin

if [ "$1" = "--exec" ]; then
    # Run by socat: the settings come one a line in BOARD_ARGS (socat's command line would split
    # them on commas and spaces).
    IFS='
'
    set -f
    set -- $BOARD_ARGS
    exec mono "$bin/Board.exe" "$@"
fi

mkdir -p "$bin"
(
    flock 9
    if [ ! -f "$bin/Board.exe" ] || [ "$here/Board.vb" -nt "$bin/Board.exe" ]; then
        dotnet build -nologo -v q "$here/Board.vbproj" >&2
    fi
    if [ ! -f "$bin/modemshim.so" ] || [ "$here/modemshim.c" -nt "$bin/modemshim.so" ]; then
        gcc -shared -fPIC -o "$bin/modemshim.so" "$here/modemshim.c" -ldl
    fi
) 9>"$bin/.build.lock"

if [ "$1" = "--build" ]; then
    echo "$bin/modemshim.so"
    exit 0
fi
if [ $# -lt 2 ]; then
    echo "usage: $0 <workdir> <n> [board settings...] | $0 --build" >&2
    exit 2
fi
work=$1
n=$2
shift 2
mkdir -p "$work"
BOARD_ARGS=$(printf '%s\n' "$@")
export BOARD_ARGS
exec socat PTY,link="$work/COM$n",raw,echo=0 EXEC:"$here/board.sh --exec"
