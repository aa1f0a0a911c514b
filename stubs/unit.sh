#!/usr/bin/env bash
# Starts the program with the display unit's stand-in attached: builds the stand-ins and the
# program, starts the unit (UnitStandIn) on a pseudo-terminal linked as COM3 in the program's
# folder, registers that port as the unit's driver would, and runs the program until it closes.
# Usage: stubs/unit.sh [--maintenance] [--image EEPROM.bin] [--version TEXT] [--out DIR]
#   --image    the 32768-byte EEPROM image the unit serves and stores writes into
#              (default DIR/eeprom.bin; without one the unit can't be read), or an older
#              unit's (PMD47A) dump, which the text-framed read serves as it is
#   --out      where the unit keeps what it receives: firmware.bin, picture<slot>.bmp, unit.log
#              (default ~/unit-out)
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
top=$(dirname "$here")
arg="" out="$HOME/unit-out" image="" unit_args=()
while [ $# -gt 0 ]; do
  case "$1" in
    --maintenance) arg=/maintenance; shift ;;
    --image) image=$(realpath "$2"); shift 2 ;;
    --out) out=$(realpath -m "$2"); shift 2 ;;
    *) unit_args+=("$1" "$2"); shift 2 ;;
  esac
done
mkdir -p "$out"
[ -n "$image" ] || image="$out/eeprom.bin"
make -s -C "$here"
dotnet build "$top/Briveto.Application/src/App.vbproj" -nologo -v q
app="$top/Briveto.Application/src/bin/Debug/net48"
export MONO_REGISTRY_PATH="${MONO_REGISTRY_PATH:-$HOME/.mono/machine-registry}" MONO_IOMAP=all
# the program is made for Japanese systems: the PMD47A conversion reads dates as yy/M/d
export LANG=ja_JP.UTF-8
rm -f "$app/COM3"
socat PTY,link="$app/COM3",raw,echo=0 \
  EXEC:"mono $here/UnitStandIn/bin/Debug/net48/UnitStandIn.exe --image $image --out $out --hold $app/COM3 --register COM3 ${unit_args[*]//,/\\,}" &
unit=$!
trap 'kill $unit 2>/dev/null || true' EXIT
for _ in $(seq 50); do [ -e "$app/COM3" ] && break; sleep 0.1; done
sleep 2
echo "unit on $app/COM3 serving $image; what it receives lands in $out"
cd "$app"
LD_PRELOAD="$here/libptyserial.so" LD_LIBRARY_PATH="$here" mono Briveto.exe $arg
