# The printer stand-in (sourced by tests/run.sh and tools/start.sh): Debian's CUPS with its PDF
# printer (cups-pdf) as the default queue PDF; each job lands as a PDF in the user's ~/PDF/.
# Starts cupsd and adds the queue when they are missing.
[ -S /run/cups/cups.sock ] || cupsd
for i in $(seq 50); do [ -S /run/cups/cups.sock ] && break; sleep 0.2; done
lpstat -v PDF >/dev/null 2>&1 || { lpadmin -p PDF -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd -E && lpadmin -d PDF; } 2>/dev/null
