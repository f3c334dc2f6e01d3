# Sourced by the start command and the test command: builds the modem-control library, sets up the
# stand-in printer and exports what Mono needs here (comma-decimal culture, backslash paths, ptys).
raiz=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
[ "$raiz/stubs/modem_ioctl.so" -nt "$raiz/stubs/modem_ioctl.c" ] ||
  gcc -shared -fPIC -o "$raiz/stubs/modem_ioctl.so" "$raiz/stubs/modem_ioctl.c" -ldl
bash "$raiz/stubs/impresora.sh"
export LANG=es_ES.UTF-8 MONO_IOMAP=all LD_PRELOAD="$raiz/stubs/modem_ioctl.so"
