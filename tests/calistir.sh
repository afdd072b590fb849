#!/usr/bin/env bash
# Testleri derler ve çalıştırır: xunit'in net48 konsol çalıştırıcısı Mono altında, test
# çıktısının yanından (Application.StartupPath orası olsun diye); formlar Xvfb'de (DISPLAY
# yoksa); seri port, cihaz yer tutucusunun pty'si üzerinden (stubs/pty_ioctl.so ile).
set -euo pipefail
kok=$(cd "$(dirname "$0")/.." && pwd)
cikti="$kok/tests/MelnoZo.Tests/bin/Debug/net48"
dotnet build "$kok/tests/MelnoZo.Tests/MelnoZo.Tests.vbproj" -nologo -v q
paketler=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
cp "$paketler/xunit.runner.console/2.9.3/tools/net48/"* "$cikti/"
gcc -shared -fPIC -o "$cikti/pty_ioctl.so" "$kok/stubs/pty_ioctl.c" -ldl
komut=(env HOME="$(mktemp -d)" LD_PRELOAD="$cikti/pty_ioctl.so"
       mono "$cikti/xunit.console.exe" "$cikti/MelnoZo.Tests.dll" -noappdomain -parallel none -xml "$cikti/sonuc.xml" "$@")
if [ -n "${DISPLAY:-}" ]; then "${komut[@]}"; else xvfb-run -a -s "-screen 0 1400x900x24" "${komut[@]}"; fi
python3 - "$cikti/sonuc.xml" <<'PY'
import sys, xml.etree.ElementTree as ET
a = ET.parse(sys.argv[1]).getroot().find("assembly")
print("%s passed, %s failed, %s skipped" % (a.get("passed"), a.get("failed"), a.get("skipped")))
PY
