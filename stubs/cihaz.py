#!/usr/bin/env python3
"""Yer tutucu: anons cihazı (USB-Seri kablonun öbür ucu).

Bir pty açar ve programın port listesinin bulduğu yere bağlar (varsayılan /dev/ttyUSB0).
Programla aynı çerçeveleri konuşur: mod baytını (10 yazma, 15 okuma, 20 anında anons)
yankılar, yazılan dört grubu bir hafıza dosyasında saklar (hiç yazılmamış hafıza 0xFF
okunur) ve aldığı her zaman programını, saati ve anında anonsu düz satırlar olarak yazar.
Mono'nun SerialPort'u pty'yi ancak pty_ioctl.so ile (LD_PRELOAD) açabilir.

Kullanım: cihaz.py [bağlantı yolu] [hafıza dosyası]
"""
import os
import select
import signal
import sys
import tty

YAZMA, OKUMA, ANINDA, BLOK_ISTE = 10, 15, 20, 10
GUN_SAYISI, BLOK, SAAT = 4, 97, 7
GUNLER = ["Hafta İçi", "Cuma", "Cumartesi", "Pazar"]
HAFTA = ["Pazar", "Pazartesi", "Salı", "Çarşamba", "Perşembe", "Cuma", "Cumartesi"]


def pty_ac(baglanti):
    """pty açar, öbür ucunu ham kipe alır ve bağlantı yolunu ona bağlar."""
    ana, yan = os.openpty()
    tty.setraw(yan)
    if os.path.lexists(baglanti):
        os.remove(baglanti)
    os.symlink(os.ttyname(yan), baglanti)
    return ana, yan


def oku(fd, adet, sure=None):
    """adet bayt okur; süre dolarsa (yarım çerçeve) None döner."""
    veri = b""
    while len(veri) < adet:
        if not select.select([fd], [], [], sure)[0]:
            return None
        veri += os.read(fd, adet - len(veri))
    return veri


def hafizayi_oku(yol):
    if os.path.exists(yol):
        with open(yol, "rb") as f:
            veri = f.read()
        if len(veri) == GUN_SAYISI * BLOK:
            return veri
    return b"\xff" * (GUN_SAYISI * BLOK)


def programi_yaz(gun, blok):
    satirlar = ["%02d:%02d → %02d" % (blok[3 * s - 2], blok[3 * s - 1], blok[3 * s] + 1)
                for s in range(1, min(blok[0], 32) + 1)]
    print("%s: %d anons  %s" % (gun, blok[0], ", ".join(satirlar)), flush=True)


def yazma(ana, hafiza):
    bloklar = []
    for gun in range(GUN_SAYISI):
        blok = oku(ana, BLOK, 2)
        if blok is None:
            print("Yazma yarım kaldı", flush=True)
            return
        bloklar.append(blok)
        os.write(ana, bytes([YAZMA]))
    saat = oku(ana, SAAT, 2)
    if saat is None:
        print("Saat gelmedi", flush=True)
        return
    os.write(ana, bytes([YAZMA]))
    with open(hafiza, "wb") as f:
        f.write(b"".join(bloklar))
    for gun, blok in zip(GUNLER, bloklar):
        programi_yaz(gun, blok)
    print("Saat: %02d.%02d.%04d %02d:%02d:%02d %s" % (saat[3], saat[4], 2000 + saat[5], saat[0], saat[1],
                                                     saat[2], HAFTA[saat[6] % 7]), flush=True)


def okuma(ana, hafiza):
    veri = hafizayi_oku(hafiza)
    for gun in range(GUN_SAYISI):
        if oku(ana, 1, 2) != bytes([BLOK_ISTE]):
            return
        os.write(ana, veri[gun * BLOK:(gun + 1) * BLOK])
    print("Hafıza okundu", flush=True)


def aninda(ana):
    bayt = oku(ana, 1, 2)
    if bayt is None:
        return
    print("Anında anons: %02d" % bayt[0], flush=True)
    os.write(ana, bayt)


def main():
    baglanti = sys.argv[1] if len(sys.argv) > 1 else "/dev/ttyUSB0"
    hafiza = sys.argv[2] if len(sys.argv) > 2 else "cihaz_hafiza.bin"
    ana, yan = pty_ac(baglanti)

    def kapat(*_):
        if os.path.islink(baglanti):
            os.remove(baglanti)
        sys.exit(0)
    signal.signal(signal.SIGTERM, kapat)
    signal.signal(signal.SIGINT, kapat)

    print("Cihaz hazır: %s -> %s" % (baglanti, os.ttyname(yan)), flush=True)
    while True:
        mod = oku(ana, 1)[0]
        if mod in (YAZMA, OKUMA, ANINDA):
            os.write(ana, bytes([mod]))
        if mod == YAZMA:
            yazma(ana, hafiza)
        elif mod == OKUMA:
            okuma(ana, hafiza)
        elif mod == ANINDA:
            aninda(ana)
        else:
            print("Bilinmeyen bayt: %d" % mod, flush=True)


if __name__ == "__main__":
    main()
