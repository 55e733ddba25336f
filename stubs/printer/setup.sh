#!/usr/bin/env bash
# Stand-in for a printer: Mono's PrinterSettings (and so every print preview) asks CUPS for the
# installed printers and throws "No printers are installed" when there is none. This installs
# Debian's CUPS with the CUPS-PDF driver, starts cupsd if it isn't running and makes a PDF queue
# the default printer. Run as root; safe to run again.
set -euo pipefail
if ! command -v cupsd >/dev/null || [ ! -e /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd ]; then
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq --no-install-recommends cups printer-driver-cups-pdf >/dev/null
fi
running() { LC_ALL=C lpstat -r 2>/dev/null | grep -qx "scheduler is running"; }
running || cupsd
for _ in $(seq 50); do running && break; sleep 0.2; done
lpstat -v PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
lpadmin -d PDF
