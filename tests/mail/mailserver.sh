#!/bin/bash
# Starts or stops a private dovecot for the mail tests (see dovecot.conf beside this file):
# POP3 127.0.0.1:11110, IMAP 127.0.0.1:11143, user fire, password secret, maildir DIR/Maildir.
# Usage: bash tests/mail/mailserver.sh start DIR | stop DIR
# Put messages in by writing files into DIR/Maildir/new/.
set -e
[ -n "$2" ] || { echo "usage: $0 start|stop DIR" >&2; exit 2; }
dir=$(realpath -m "$2")
case "$1" in
start)
  command -v dovecot >/dev/null || { apt-get update -q && apt-get install -y -q dovecot-imapd dovecot-pop3d; }
  mkdir -p "$dir"/Maildir/{new,cur,tmp}
  chmod 755 "$dir"
  chown -R mail:mail "$dir/Maildir"
  sed "s|@DIR@|$dir|g" "$(dirname "$0")/dovecot.conf" > "$dir/dovecot.conf"
  echo "fire:{PLAIN}secret" > "$dir/passwd"
  dovecot -c "$dir/dovecot.conf"
  for i in $(seq 50); do
    if { exec 3<>/dev/tcp/127.0.0.1/11110 && read -t 2 -r a <&3 && exec 3<&- &&
         exec 4<>/dev/tcp/127.0.0.1/11143 && read -t 2 -r b <&4 && exec 4<&-; } 2>/dev/null &&
       [[ $a == +OK* && $b == "* OK"* ]]; then exit 0; fi
    sleep 0.2
  done
  echo "dovecot did not answer; see $dir/dovecot.log" >&2; exit 1 ;;
stop)
  pid=$(cat "$dir/run/master.pid" 2>/dev/null) || exit 0
  kill "$pid" 2>/dev/null || true
  while kill -0 "$pid" 2>/dev/null; do sleep 0.1; done ;;
*) echo "usage: $0 start|stop DIR" >&2; exit 2 ;;
esac
