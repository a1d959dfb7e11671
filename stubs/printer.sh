#!/usr/bin/env bash
# Stand-in for the printer: CUPS with the cups-pdf driver and a queue named PDF. What is printed to
# it lands as a PDF file in ~/PDF (cups-pdf's default output folder).
set -euo pipefail
if ! lpstat -r >/dev/null 2>&1 || lpstat -r | grep -q "not running"; then
  (cupsd || /usr/sbin/cupsd) >/dev/null 2>&1 || true
  for _ in $(seq 1 20); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.5; done
fi
if ! lpstat -p PDF >/dev/null 2>&1; then
  lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
fi
lpadmin -d PDF >/dev/null 2>&1 || true
