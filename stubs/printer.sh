#!/usr/bin/env bash
# The printer stand-in: this machine has no printer, so Debian's CUPS with a cups-pdf queue is made
# the default printer. Mono prints through CUPS; each job lands as a PDF in ~/PDF. Run as root.
set -e
DEBIAN_FRONTEND=noninteractive apt-get install -y --no-install-recommends cups printer-driver-cups-pdf
pgrep -x cupsd > /dev/null || cupsd
for i in $(seq 30); do lpstat -r > /dev/null 2>&1 && break; sleep 1; done
lpadmin -p PDF -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd -E
lpadmin -d PDF
