#!/usr/bin/env bash
# Machine setup for the project and its stand-ins (run as root, once per machine; safe to repeat):
# Debian packages (mono, Xvfb, Japanese fonts and locale, help viewer, xdg-open, CUPS with cups-pdf),
# the Windows UI font's stand-in, the PDF printer as the default printer, the vendor host name in /etc/hosts, and the
# localhost certificate of the mail-server stand-in, made once and trusted by Mono with cert-sync.
set -e
cd "$(dirname "$0")"
pkgs="mono-complete xvfb xauth fonts-ipafont locales openssl ca-certificates imagemagick sqlite3 xchm xdg-utils cups printer-driver-cups-pdf python3-fonttools"
if ! dpkg -s $pkgs >/dev/null 2>&1; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y $pkgs
fi
if ! locale -a | grep -qi '^ja_JP.utf8$'; then
  sed -i 's/^# *ja_JP.UTF-8 UTF-8/ja_JP.UTF-8 UTF-8/' /etc/locale.gen
  locale-gen
fi
# Windows' UI font "MS UI Gothic", which the forms name, stood in for by IPAPGothic renamed, with vertical metrics
# tight enough that a line fits the label heights the designer set for it (Mono's Label draws no line that does not fit).
font=/usr/local/share/fonts/MSUIGothic.ttf
if [ ! -f $font ]; then
  mkdir -p /usr/local/share/fonts
  /usr/bin/python3 - $font <<'EOF'
import sys
from fontTools.ttLib import TTFont
f = TTFont('/usr/share/fonts/opentype/ipafont-gothic/ipagp.ttf')
f['hhea'].ascent = f['OS/2'].sTypoAscender = f['OS/2'].usWinAscent = 1720
f['hhea'].descent = f['OS/2'].sTypoDescender = -184
f['OS/2'].usWinDescent = 184
for r in f['name'].names:
    if r.nameID in (1, 4, 16):
        r.string = 'MS UI Gothic'
    elif r.nameID == 6:
        r.string = 'MSUIGothic'
f.save(sys.argv[1])
EOF
  fc-cache -f >/dev/null
fi
# CUPS with the PDF printer (cups-pdf, output in ~/PDF) as the default printer, for 入退室リスト.
pgrep -x cupsd >/dev/null || /usr/sbin/cupsd
for i in 1 2 3 4 5 6 7 8 9 10; do lpstat -r >/dev/null 2>&1 && break; sleep 1; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
lpoptions -d PDF >/dev/null
# Kyotu's vendor host name points at this machine (the FTP server stand-in).
grep -q 'www.mailvendor.example' /etc/hosts || echo '127.0.0.1 www.mailvendor.example' >> /etc/hosts
mkdir -p cert
if [ ! -f cert/localhost.pfx ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj /CN=localhost \
    -addext subjectAltName=DNS:localhost -keyout cert/key.pem -out cert/cert.pem 2>/dev/null
  openssl pkcs12 -export -out cert/localhost.pfx -inkey cert/key.pem -in cert/cert.pem -passout pass: \
    -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1
fi
# cert-sync keeps an older certificate of the same subject in its BTLS store: drop it first.
rm -f "$HOME/.config/.mono/new-certs/Trust/$(openssl x509 -hash -noout -in cert/cert.pem).0"
cert-sync --user cert/cert.pem >/dev/null
