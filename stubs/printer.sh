#!/bin/sh
# Stand-in for a printer: starts Debian's cupsd (if it is not running) with a default queue "PDF"
# of cups-pdf, so Print and Print Preview work; printed pages land as PDF files in ~/PDF.
pgrep -x cupsd >/dev/null || cupsd
for i in 1 2 3 4 5 6 7 8 9 10; do lpstat -r >/dev/null 2>&1 && break; sleep 1; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
