#!/usr/bin/env bash
# Installs what RenbeFen needs on Debian (run as root): Mono, Xvfb with a window manager
# (openbox; the forms close through Form.ActiveForm; its configuration puts every window in the
# layer of the TopMost forms, so that a newly opened form comes in front), xdotool, the French
# locale, the Liberation fonts in place of Microsoft Sans Serif (the forms are laid out for its
# metrics), and CUPS with a cups-pdf queue as the default printer, so that each Imprimer writes a PDF.
set -euo pipefail
paquets="mono-complete xvfb cups printer-driver-cups-pdf locales xauth fonts-liberation2 openbox xdotool"
manque=""
for p in $paquets; do dpkg -s "$p" >/dev/null 2>&1 || manque="$manque $p"; done
if [ -n "$manque" ]; then
    apt-get update -q
    DEBIAN_FRONTEND=noninteractive apt-get install -y -q $manque
fi
if ! locale -a | grep -qi '^fr_FR.utf8$'; then
    sed -i 's/^# *fr_FR.UTF-8 UTF-8/fr_FR.UTF-8 UTF-8/' /etc/locale.gen
    locale-gen >/dev/null
fi
if [ ! -f /etc/fonts/conf.d/60-renbefen.conf ]; then
    cat > /etc/fonts/conf.d/60-renbefen.conf <<'XML'
<?xml version="1.0"?>
<!DOCTYPE fontconfig SYSTEM "fonts.dtd">
<fontconfig>
  <alias binding="same"><family>Microsoft Sans Serif</family><prefer><family>Liberation Sans</family></prefer></alias>
</fontconfig>
XML
    fc-cache -f >/dev/null
fi
if ! grep -q '<application class="\*">' /etc/xdg/openbox/rc.xml; then
    sed -i 's|^</applications>|  <application class="*"><layer>above</layer></application>\n&|' /etc/xdg/openbox/rc.xml
fi
pgrep -x cupsd >/dev/null || /usr/sbin/cupsd
for i in $(seq 20); do lpstat -r >/dev/null 2>&1 && break; sleep 0.5; done
if ! lpstat -v PDF >/dev/null 2>&1; then
    lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
fi
cupsenable PDF; cupsaccept PDF
lpadmin -d PDF
