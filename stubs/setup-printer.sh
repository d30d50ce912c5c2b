#!/bin/bash
# Printer stand-in: starts CUPS if needed and makes the cups-pdf queue "PDF" the default printer (each job becomes a PDF file).
set -e

running() { lpstat -r 2> /dev/null | grep -q "scheduler is running"; }

# cupsd puts itself in the background; wait until the scheduler answers.
if ! running; then
	cupsd
	for i in $(seq 1 50); do
		running && break
		sleep 0.2
	done
fi

# Adding the queue again would only rewrite it, so it is added once.
if ! lpstat -p PDF > /dev/null 2>&1; then
	lpadmin -p PDF -v cups-pdf:/ -E -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
fi
lpadmin -d PDF

lpstat -d
