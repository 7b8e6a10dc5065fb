#!/bin/sh
# Stand-in for the mail server the reader's notices go through: Debian's python3-aiosmtpd on
# 127.0.0.1 port 2525 with its default Debugging handler, which prints every message it receives
# (headers, then body) to /tmp/smtp-server.log. Run as root; safe to run again.
set -e

LOG_FILE=/tmp/smtp-server.log

if ! /usr/bin/python3 -c 'import aiosmtpd' 2>/dev/null; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y python3-aiosmtpd
fi

if bash -c 'exec 3<>/dev/tcp/127.0.0.1/2525' 2>/dev/null; then
  echo "An SMTP server already listens on 127.0.0.1:2525."
else
  nohup /usr/bin/python3 -u -m aiosmtpd -n -l 127.0.0.1:2525 >>"$LOG_FILE" 2>&1 &
  for i in 1 2 3 4 5 6 7 8 9 10; do
    bash -c 'exec 3<>/dev/tcp/127.0.0.1/2525' 2>/dev/null && break
    sleep 0.5
  done
  echo "SMTP server started on 127.0.0.1:2525, logging to $LOG_FILE."
fi
