#!/bin/bash
# Installs the Debian packages that the build, the start and the tests need, when missing.
set -e
PKGS="mono-complete mariadb-server xvfb xauth fonts-ipafont-gothic"
MISSING=""
for p in $PKGS; do dpkg -s "$p" >/dev/null 2>&1 || MISSING="$MISSING $p"; done
if [ -n "$MISSING" ]; then
  apt-get update -q
  DEBIAN_FRONTEND=noninteractive apt-get install -y -q $MISSING
fi
