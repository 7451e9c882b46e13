#!/usr/bin/env bash
# Printer stand-in: starts CUPS and makes two cups-pdf queues, PDF (the default printer, its jobs
# land as PDF files under ~/PDF) and PDF2 (under ~/PDF2), for the tests that pick a printer.
# Debian's cups, cups-client and printer-driver-cups-pdf do the work; this script only starts and
# sets them up. The queues' PPD hands the PostScript to cups-pdf as it is: through CUPS's pstops,
# the pages after the first of a landscape job come out turned.
set -e
mkdir -p "$HOME/PDF" "$HOME/PDF2"
pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 1 30); do lpstat -r >/dev/null 2>&1 && break; sleep 0.5; done
ppd=/tmp/cups-pdf-stand-in.ppd
sed '/^\*1284DeviceID/a *cupsFilter2: "application/postscript application/postscript 0 -"' \
  /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd > "$ppd"
sed 's|^Out .*|Out ${HOME}/PDF2|' /etc/cups/cups-pdf.conf > /etc/cups/cups-pdf-PDF2.conf
lpadmin -p PDF -E -v cups-pdf:/ -P "$ppd" -o printer-error-policy=abort-job
lpadmin -p PDF2 -E -v cups-pdf:/PDF2 -P "$ppd" -o printer-error-policy=abort-job
lpadmin -d PDF
lpstat -d
