#!/bin/sh
# The printer: CUPS with the cups-pdf printer (Debian's cups and printer-driver-cups-pdf), which writes
# each print job as a PDF file into the user's ~/PDF. Starts cupsd where it is not running and adds the
# queue "PDF" as the default printer where it is missing (needs root).
pgrep -x cupsd >/dev/null || /usr/sbin/cupsd || exit 1
for i in 1 2 3 4 5 6 7 8 9 10; do lpstat -r >/dev/null 2>&1 && break; sleep 0.5; done
lpstat -p PDF >/dev/null 2>&1 && exit 0
lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null && lpadmin -d PDF
