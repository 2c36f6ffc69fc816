#!/bin/sh
# Stand-in for the Windows printers: makes Debian's cups-pdf printer (packages cups and
# printer-driver-cups-pdf, installed by .ci/run) the default printer, so that every PrintDocument
# job of the programs ends as a PDF file in ~/PDF of the user who runs them (/root/PDF for root).
# Starts the cups scheduler if it is not running. Installs nothing itself.
set -e
if lpstat -r 2>&1 | grep -qi "not running"; then
  mkdir -p /run/cups
  cupsd
  for i in $(seq 1 50); do
    lpstat -r 2>&1 | grep -qi "not running" || break
    sleep 0.2
  done
fi
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
