#!/bin/bash
# Starts or stops a private dovecot for the mail tests (see dovecot.conf beside this file):
# POP3 127.0.0.1:$TEST_POP_PORT (9110), IMAP 127.0.0.1:$TEST_IMAP_PORT (9143), user fire,
# password secret, maildir DIR/Maildir.
# Usage: bash tests/mail/mailserver.sh start DIR | stop DIR
# Put messages in by writing files into DIR/Maildir/new/.
set -e
[ -n "$2" ] || { echo "usage: $0 start|stop DIR" >&2; exit 2; }
dir=$(realpath -m "$2")
pop=${TEST_POP_PORT:-9110} imap=${TEST_IMAP_PORT:-9143}
case "$1" in
start)
  mkdir -p "$dir"/Maildir/{new,cur,tmp}
  chmod 755 "$dir"
  chown -R mail:mail "$dir/Maildir"
  sed "s|@DIR@|$dir|g; s|@POP@|$pop|; s|@IMAP@|$imap|" "$(dirname "$0")/dovecot.conf" > "$dir/dovecot.conf"
  echo "fire:{PLAIN}secret" > "$dir/passwd"
  dovecot -c "$dir/dovecot.conf" </dev/null >/dev/null 2>&1
  for i in $(seq 50); do
    if (exec 3<>/dev/tcp/127.0.0.1/$pop && exec 4<>/dev/tcp/127.0.0.1/$imap) 2>/dev/null; then exit 0; fi
    sleep 0.2
  done
  echo "dovecot did not answer; see $dir/dovecot.log" >&2; exit 1 ;;
stop)
  pkill -f "dovecot -c $dir/dovecot.conf" || exit 0
  while pgrep -f "dovecot -c $dir/dovecot.conf" >/dev/null; do sleep 0.1; done ;;
*) echo "usage: $0 start|stop DIR" >&2; exit 2 ;;
esac
