#!/bin/sh
# Stand-in for a printer (Print, and the Mivanex configurator's Print): Debian's CUPS with the
# cups-pdf backend, set up as the printer "PDF" and made the default. Every page printed to it is
# written as a PDF file into ~/PDF of the user who printed (cups-pdf's "Out ${HOME}/PDF").
# Run as root; it installs the packages when missing and starts the scheduler when no service
# manager did.
set -e
if ! command -v cupsd >/dev/null || [ ! -e /usr/lib/cups/backend/cups-pdf ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y cups printer-driver-cups-pdf
fi
if ! lpstat -r 2>/dev/null | grep -q "scheduler is running"; then
    cupsd
    until lpstat -r 2>/dev/null | grep -q "scheduler is running"; do sleep 1; done
fi
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
lpstat -d -v PDF
