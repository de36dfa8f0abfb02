#!/usr/bin/env bash
# Starts the board stand-in on COM3 and the program, in the working folder run/work (or $1),
# under Xvfb where there is no display. Further arguments go to the board stand-in.
set -e
top=$(cd "$(dirname "$0")" && pwd)
bash "$top/.ci/install" mono-complete xvfb xauth socat gcc openbox cups printer-driver-cups-pdf
# The printer (Mono's print preview hangs with none): with no systemd here cupsd is started by hand
# where it is not running, and the queue "PDF" made the default once.
lpstat -r | grep -q "is running" || /usr/sbin/cupsd
lpstat -v PDF >/dev/null 2>&1 || { lpadmin -p PDF -v cups-pdf:/ -E -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd; lpadmin -d PDF; }
work=$(mkdir -p "${1:-$top/run/work}" && cd "${1:-$top/run/work}" && pwd)
shift || true
# The settings library viewer (Ctrl+X) reads the Library folder beside the working folder.
[ -e "$work/../Library" ] || cp -r "$top/Library" "$work/.."
dotnet build -nologo -v q "$top/src/FENMETIX.vbproj" -o "$top/run/bin"
bash "$top/stubs/board/board.sh" --build
if [ ! -e "$work/COM3" ]; then
    setsid bash "$top/stubs/board/board.sh" "$work" 3 "$@" &
    trap "kill -- -$! 2>/dev/null" EXIT
    sleep 2
fi
cd "$work"
run=(env LD_PRELOAD="$top/stubs/board/bin/modemshim.so" mono "$top/run/bin/FENMETIX.exe")
# The forms' start-up runs when the main window is activated, which takes a window manager.
if [ -n "$DISPLAY" ]; then "${run[@]}"; else xvfb-run -a -s "-screen 0 1280x1024x24" sh -c 'openbox & exec "$@"' sh "${run[@]}"; fi
