#!/usr/bin/env bash
# Printer stand-in: starts CUPS and makes a cups-pdf queue named PDF the default printer.
# Each job lands as a PDF file under ~/PDF. Debian's cups, cups-client and printer-driver-cups-pdf
# do the work; this script only starts and sets them up.
set -e
mkdir -p "$HOME/PDF"
pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 1 30); do lpstat -r >/dev/null 2>&1 && break; sleep 0.5; done
ppd=$(ls /usr/share/ppd/cups-pdf/*.ppd 2>/dev/null | head -n 1)
lpadmin -p PDF -E -v cups-pdf:/ ${ppd:+-P "$ppd"} -o printer-error-policy=abort-job
lpadmin -d PDF
lpstat -d
