#!/usr/bin/env bash
# Programı kullanıcının açtığı gibi başlatır: derler, DISPLAY yoksa Xvfb açar, cihaz yer
# tutucusunu /dev/ttyUSB0 üzerinde başlatır (kök yetkisi ister) ve programı Mono altında,
# pty ara katmanıyla (stubs/pty_ioctl.so) ve stubs/ PATH'in başında (explorer.exe) çalıştırır.
set -euo pipefail
kok=$(cd "$(dirname "$0")" && pwd)
cikti="$kok/src/bin/Debug/net48"
dotnet build "$kok/src/MelnoZo.vbproj" -nologo -v q
gcc -shared -fPIC -o "$cikti/pty_ioctl.so" "$kok/stubs/pty_ioctl.c" -ldl
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :77 -screen 0 1400x900x24 &
  export DISPLAY=:77
fi
python3 -u "$kok/stubs/cihaz.py" /dev/ttyUSB0 "${CIHAZ_HAFIZA:-/tmp/melnozo_cihaz_hafiza.bin}" &
trap 'kill $(jobs -p) 2>/dev/null' EXIT
sleep 1
PATH="$kok/stubs:$PATH" LD_PRELOAD="$cikti/pty_ioctl.so" mono "$cikti/MelnoZo.exe"
