#!/bin/bash
# Printing stand-in: the machine's CUPS with a queue "PDF" (cups-pdf) as the default printer, so
# that what the programs print (PrintDocument, the VB6 Printer) lands as a PDF file in ~/PDF/.
# Called by start.sh and .ci/run; safe to call again.
PPD=/usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
if [ ! -x /usr/sbin/cupsd ] || [ ! -f "$PPD" ]; then
  apt-get install -y -q cups printer-driver-cups-pdf >/dev/null
fi
up() { lpstat -r 2>/dev/null | grep -qx 'scheduler is running'; }
up || /usr/sbin/cupsd
for _ in $(seq 50); do up && break; sleep 0.2; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -P "$PPD" -E
lpadmin -d PDF
