#!/bin/bash
# Installs the Debian packages that the build, the start and the tests need, when missing, and
# starts CUPS with the PDF printer `PDF` (cups-pdf) that the settings name for F6.
set -e
PKGS="mono-complete mariadb-server xvfb xauth fonts-ipafont-gothic cups printer-driver-cups-pdf"
MISSING=""
for p in $PKGS; do dpkg -s "$p" >/dev/null 2>&1 || MISSING="$MISSING $p"; done
if [ -n "$MISSING" ]; then
  apt-get update -q
  DEBIAN_FRONTEND=noninteractive apt-get install -y -q $MISSING
fi
lpstat -r 2>/dev/null | grep -q "is running" || service cups start
if ! lpstat -p PDF >/dev/null 2>&1; then
  lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
  lpadmin -d PDF
fi
