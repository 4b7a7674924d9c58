#!/bin/sh
# Stand-in for a printer (not a real one): Debian's cups-pdf behind a local cupsd, so that the
# trend window's Print has a printer here. Printed pages land as PDF files in ~/PDF.
# Needs the Debian packages cups and printer-driver-cups-pdf.
#   pdfprinter.sh start <folder>   start cupsd (unless one runs) and make "PDF" the default printer
#   pdfprinter.sh stop <folder>    stop the cupsd that start started
set -e
dir=$(cd "$2" && pwd)

case "$1" in
start)
    if ! lpstat -r 2>/dev/null | grep -q "scheduler is running"; then
        cupsd -f > "$dir/cupsd.log" 2>&1 &
        echo $! > "$dir/cupsd.pid"
        i=0; until lpstat -r 2>/dev/null | grep -q "scheduler is running"; do i=$((i + 1)); [ $i -lt 100 ] || { echo "pdfprinter.sh: cupsd did not start" >&2; exit 1; }; sleep 0.1; done
    fi
    lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
    lpadmin -d PDF
    ;;
stop)
    if [ -f "$dir/cupsd.pid" ]; then kill "$(cat "$dir/cupsd.pid")" 2>/dev/null || true; rm -f "$dir/cupsd.pid"; fi
    ;;
esac
