#!/usr/bin/env bash
# A printer for eDock when the machine has none (a device: plain stand-in): CUPS with the
# CUPS-PDF driver, as printer "PDF", which writes each printed page to a PDF file (~/PDF).
# eDock's set-up lists the installed printers and needs at least one.
set -euo pipefail
lpstat -p 2> /dev/null | grep -q . && exit 0
command -v cupsd > /dev/null && [ -d /usr/share/ppd/cups-pdf ] ||
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq cups printer-driver-cups-pdf > /dev/null
pgrep -x cupsd > /dev/null || cupsd
for i in $(seq 20); do lpstat -r 2> /dev/null | grep -q "is running" && break; sleep 0.5; done
lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2> /dev/null
lpadmin -d PDF
