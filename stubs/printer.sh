#!/usr/bin/env bash
# Stand-in for the label printer, a device: starts CUPS when it is not running and adds the
# print queue PDF on Debian's cups-pdf driver, so that printing writes PDF files into the
# folder given as $1 (default /tmp/peltero-pdf). Run as root.
set -e
out=${1:-/tmp/peltero-pdf}
mkdir -p "$out" && chmod 777 "$out"
sed -i -E "s|^#?Out .*|Out $out|; s|^#?AnonDirName .*|AnonDirName $out|" /etc/cups/cups-pdf.conf
pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 50); do lpstat -r >/dev/null 2>&1 && break; sleep 0.2; done
lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
