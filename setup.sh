#!/usr/bin/env bash
# Installs what the program and its tests need on Debian (run as root; safe to run again):
# Mono with Windows Forms, Xvfb, a Japanese font, and CUPS with a CUPS-PDF queue "PDF"
# as the default printer (each printed job lands as a PDF file in ~/PDF).
set -eu
export DEBIAN_FRONTEND=noninteractive
apt-get update
apt-get install -y mono-devel libmono-system-windows-forms4.0-cil xvfb xauth \
  cups printer-driver-cups-pdf fonts-ipafont-gothic
pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 30); do lpstat -r 2>/dev/null | grep -q "scheduler is running" && break; sleep 1; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
