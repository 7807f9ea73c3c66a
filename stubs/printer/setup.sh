#!/bin/sh
# Sets up a PDF printer "PDF" (CUPS + cups-pdf) as the default printer; Mono prints through CUPS, jobs of root land in /root/PDF.
set -e
command -v cupsd >/dev/null && [ -e /usr/lib/cups/backend/cups-pdf ] || \
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq --no-install-recommends cups printer-driver-cups-pdf >/dev/null
pgrep -x cupsd >/dev/null || cupsd
for i in 1 2 3 4 5 6 7 8 9 10; do lpstat -r >/dev/null 2>&1 && break; sleep 1; done
lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
lpstat -d
