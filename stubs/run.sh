#!/usr/bin/env bash
# Starts both stand-ins in stubs/: the IP-lookup page (iplookup.py) on 127.0.0.1:8089 and the
# SMTP server (smtp.py) on localhost:8025, user ipcheck, password ipcheck-pass, messages saved
# in $STUB_MAIL_DIR (default: a new folder under /tmp). With a command after it, it runs that
# command with those values in its environment and stops both when it ends, with its exit code;
# without one, both run until Ctrl+C.
here=$(cd "$(dirname "$0")" && pwd)
export STUB_IP_URL=http://127.0.0.1:8089/ STUB_SMTP_PORT=8025 STUB_SMTP_USER=ipcheck STUB_SMTP_PASSWORD=ipcheck-pass
export STUB_MAIL_DIR=${STUB_MAIL_DIR:-$(mktemp -d)}
/usr/bin/python3 "$here/iplookup.py" 8089 &
/usr/bin/python3 "$here/smtp.py" $STUB_SMTP_PORT $STUB_SMTP_USER $STUB_SMTP_PASSWORD "$STUB_MAIL_DIR" &
trap 'kill $(jobs -p) 2>/dev/null' EXIT
for i in $(seq 50); do (exec 3<>/dev/tcp/localhost/$STUB_SMTP_PORT) 2>/dev/null && break; sleep 0.2; done
if [ $# -gt 0 ]; then "$@"; else wait; fi
