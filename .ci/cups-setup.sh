#!/bin/bash
# Starts CUPS and makes a cups-pdf queue named PDF the default printer, for the print test (J1).
# Run as root on Debian after: apt-get install -y cups printer-driver-cups-pdf poppler-utils
# Idempotent. A job printed by a user lands as a PDF in that user's ~/PDF (cups-pdf's "Out ${HOME}/PDF").
set -euo pipefail
mkdir -p /run/cups
running() { lpstat -r 2>/dev/null | grep -qx 'scheduler is running'; }
if ! running; then
    /usr/sbin/cupsd            # forks into the background; no systemd needed
fi
for _ in $(seq 1 30); do
    running && break
    sleep 1
done
running || { echo "cupsd did not start" >&2; exit 1; }
# lpadmin warns that printer drivers are deprecated: harmless.
lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
cupsenable PDF
cupsaccept PDF
lpstat -d -p PDF
