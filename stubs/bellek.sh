#!/usr/bin/env bash
# Yer tutucu: cihazın USB belleği. Bir klasörü (kökünde "01" ile) /media altına bind-mount
# eder; Mono onu sürücü listesinde gösterir ve program onu cihazın belleği olarak bulur.
# Kök yetkisi ister. Kullanım: bellek.sh tak [klasör] | bellek.sh cikar
set -e
yer=/media/USB_BELLEK
case "${1:-tak}" in
  tak)
    kaynak=${2:-/tmp/usb_bellek}
    mkdir -p "$kaynak/01" "$yer"
    mount --bind "$kaynak" "$yer"
    echo "Bellek takıldı: $yer ($kaynak)";;
  cikar)
    umount "$yer"
    rmdir "$yer"
    echo "Bellek çıkarıldı";;
esac
