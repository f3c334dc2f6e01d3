#!/usr/bin/env bash
# Stand-in for the ticket printer: CUPS with the cups-pdf queue PDF as the default printer.
# A printed ticket lands as a PDF in ~/PDF of the user who prints. Needs root (cupsd, lpadmin).
set -e
pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpoptions -d PDF >/dev/null
