#!/usr/bin/env bash
# Stand-in printers for the label printer: two CUPS queues, Label1 (the default) and Label2, that
# print to /dev/null. Needs Debian's cups, cups-client and cups-bsd, and root; safe to run again.
set -e
grep -q '^FileDevice Yes' /etc/cups/cups-files.conf || echo 'FileDevice Yes' >> /etc/cups/cups-files.conf
if ! lpstat -r 2> /dev/null | grep -q 'scheduler is running'; then
    /usr/sbin/cupsd -f > /dev/null 2>&1 &
    for i in $(seq 50); do lpstat -r 2> /dev/null | grep -q 'scheduler is running' && break; sleep 0.2; done
fi
lpadmin -p Label1 -E -v file:///dev/null
lpadmin -p Label2 -E -v file:///dev/null
lpadmin -d Label1
