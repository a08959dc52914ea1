#!/bin/bash
# Starts the module as the ERP would: MariaDB up with the demo databases (stubs/db/setup.sh),
# the launcher built, then run under Mono (under Xvfb when there is no display).
# Usage: bash stubs/start.sh [settings file]   (default stubs/sytavan.ini)
set -euo pipefail
DIR=$(cd "$(dirname "$0")" && pwd)
INI=$(readlink -f "${1:-$DIR/sytavan.ini}")
bash "$DIR/db/setup.sh"
dotnet build "$DIR/Launcher/Launcher.vbproj" -nologo -v q
export MONO_IOMAP=all
# stubs/vbnc: the VB compiler that Mono's VBCodeProvider runs (update service proxy).
export PATH="$DIR:$PATH"
if [ -z "${DISPLAY:-}" ]; then
  exec xvfb-run -a -s "-screen 0 1280x1024x24" mono "$DIR/Launcher/bin/Debug/net48/Launcher.exe" "$INI"
fi
exec mono "$DIR/Launcher/bin/Debug/net48/Launcher.exe" "$INI"
