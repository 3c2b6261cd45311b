# Sourced by the start command and the tests: the locale, Mono's path mapping, a display and the printer stand-in
# (CUPS with the cups-pdf printer as the default printer; printed pages land as PDF files in ~/PDF).
export LANG=en_US.UTF-8 MONO_IOMAP=all
pgrep -x cupsd >/dev/null || cupsd
for i in 1 2 3 4 5 6 7 8 9 10; do lpstat -r 2>/dev/null | grep -q 'is running' && break; sleep 0.5; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -E -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
