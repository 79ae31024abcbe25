#!/usr/bin/env bash
# The printer for receipts and slips: Debian's CUPS with cups-pdf as the default printer, so that
# PrintDocument.Print() writes a PDF to ~/PDF. Starts cupsd and adds the printer when missing.
pgrep -x cupsd >/dev/null || cupsd
for _ in $(seq 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
if ! lpstat -p PDF >/dev/null 2>&1; then
  lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
  lpadmin -d PDF
fi
