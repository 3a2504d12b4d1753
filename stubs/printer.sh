#!/bin/bash
# Stand-in for a printer: there is none here, and Mono prints only to a CUPS queue. Starts the CUPS scheduler
# (Debian's cups, without systemd) and makes the default queue PDF (Debian's printer-driver-cups-pdf), which writes
# each job as a PDF file into DIR. Run as root; running it again is harmless.
#   printer.sh [DIR]      (DIR defaults to /tmp/teldevan-services/print)
set -euo pipefail
dir=${1:-/tmp/teldevan-services/print}
mkdir -p "$dir"
sed -i "s|^#\?Out .*|Out $dir|" /etc/cups/cups-pdf.conf
running() { lpstat -r 2>/dev/null | grep -qx "scheduler is running"; }
running || cupsd
for _ in $(seq 50); do running && break; sleep 0.2; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
lpadmin -d PDF
echo "printer.sh: default printer PDF, files in $dir"
