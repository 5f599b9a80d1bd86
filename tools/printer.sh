# The printer stand-in (sourced by tests/run.sh and tools/start.sh): Debian's CUPS with its PDF
# printer (cups-pdf) as the default queue PDF; each job lands as a PDF in the user's ~/PDF/.
# Starts cupsd and adds the queue when they are missing.
LC_ALL=C lpstat -r 2>/dev/null | grep -q "is running" || /usr/sbin/cupsd
for i in $(seq 50); do LC_ALL=C lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
for i in $(seq 10); do
  lpstat -v PDF >/dev/null 2>&1 && break
  /usr/sbin/lpadmin -p PDF -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd -E 2>/dev/null && /usr/sbin/lpadmin -d PDF || sleep 1
done
lpstat -v PDF >/dev/null 2>&1 || { echo "tools/printer.sh: no PDF printer"; tail -5 /var/log/cups/error_log; } >&2
