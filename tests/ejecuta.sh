#!/usr/bin/env bash
# The test command: builds SB12 and its tests and runs them under Xvfb with a window manager
# (icewm, for minimising to the tray), with the stand-ins.
set -e
source "$(dirname "$0")/../stubs/entorno.sh"
DOTNET_CLI_UI_LANGUAGE=en xvfb-run -a -s "-screen 0 1280x400x24" bash -c 'icewm >/dev/null 2>&1 & dotnet test "$@"' - "$raiz/tests" "$@"
