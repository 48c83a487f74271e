#!/usr/bin/env bash
# Stand-in for the printer: starts CUPS and makes a queue "Stand-in" whose jobs print to
# /dev/null and leave their PostScript in /var/spool/cups (d*-001), where gs can turn it into PNG.
# Every 印刷 button prints through a PrintDialog, and Mono prints through CUPS.
pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 20); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.5; done
lpadmin -p Stand-in -E -v file:///dev/null -m raw
lpadmin -d Stand-in
