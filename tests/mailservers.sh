#!/bin/bash
# Local mail servers for tries and tests, on loopback only:
#   POP3: a private dovecot instance (its own config under DIR), user test / secret,
#         127.0.0.1:${POP3_PORT:-1110}, no SSL, plain USER/PASS allowed.
#   SMTP: aiosmtpd on 127.0.0.1:${SMTP_PORT:-2525}; every message it accepts is stored in the
#         maildir DIR/smtp-mbox (one file per message in DIR/smtp-mbox/new).
# Usage:
#   tests/mailservers.sh start DIR        start both (DIR is created; needs root, as dovecot does)
#   tests/mailservers.sh stop DIR         stop both
#   tests/mailservers.sh put DIR FILE...  drop message files into the POP3 user's maildir
# Environment: POP3_PORT, SMTP_PORT (ports), POP3_USER, POP3_PASS (the one POP3 user).
set -e

POP3_PORT=${POP3_PORT:-1110}
SMTP_PORT=${SMTP_PORT:-2525}
POP3_USER=${POP3_USER:-test}
POP3_PASS=${POP3_PASS:-secret}
MAIL_UID=${MAIL_UID:-nobody}

usage() {
    echo "usage: $0 start DIR | stop DIR | put DIR FILE..." >&2
    exit 2
}

[ $# -ge 2 ] || usage
cmd=$1
mkdir -p "$2"
DIR=$(cd "$2" && pwd)
shift 2

uid=$(id -u "$MAIL_UID")
gid=$(id -g "$MAIL_UID")

make_maildir() {
    mkdir -p "$1/new" "$1/cur" "$1/tmp"
}

wait_port() {
    # Waits until something listens on 127.0.0.1:$1 (at most about 10 s).
    local i
    for i in $(seq 1 100); do
        if (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; then return 0; fi
        sleep 0.1
    done
    echo "nothing listens on 127.0.0.1:$1" >&2
    return 1
}

start() {
    # The mail user (not root) must reach the maildir, and dovecot's users must read the
    # passwd file: the folder is opened to them, not its parents.
    chmod a+rx "$DIR"
    mkdir -p "$DIR/run" "$DIR/state"
    make_maildir "$DIR/Maildir"
    chown -R "$uid:$gid" "$DIR/Maildir"
    # passwd-file: user:password:uid:gid:gecos:home:shell:extra
    printf '%s:{PLAIN}%s:%s:%s::%s::\n' "$POP3_USER" "$POP3_PASS" "$uid" "$gid" "$DIR/Maildir" > "$DIR/users"
    chmod 644 "$DIR/users"
    cat > "$DIR/dovecot.conf" <<EOF
# Private dovecot instance for tries and tests (written by tests/mailservers.sh)
base_dir = $DIR/run
state_dir = $DIR/state
instance_name = dovecot-$(basename "$DIR")
log_path = $DIR/dovecot.log
protocols = pop3
listen = 127.0.0.1
ssl = no
disable_plaintext_auth = no
auth_mechanisms = plain login
default_internal_user = dovecot
default_login_user = dovenull
first_valid_uid = 1
mail_location = maildir:$DIR/Maildir
pop3_uidl_format = %08Xu%08Xv
passdb {
  driver = passwd-file
  args = scheme=PLAIN username_format=%u $DIR/users
}
userdb {
  driver = passwd-file
  args = username_format=%u $DIR/users
}
service pop3-login {
  inet_listener pop3 {
    address = 127.0.0.1
    port = $POP3_PORT
  }
  inet_listener pop3s {
    port = 0
  }
}
EOF
    /usr/sbin/dovecot -c "$DIR/dovecot.conf"
    wait_port "$POP3_PORT"

    make_maildir "$DIR/smtp-mbox"
    nohup /usr/bin/python3 -m aiosmtpd -n -l "127.0.0.1:$SMTP_PORT" \
        -c aiosmtpd.handlers.Mailbox "$DIR/smtp-mbox" > "$DIR/smtp.log" 2>&1 &
    echo $! > "$DIR/smtp.pid"
    wait_port "$SMTP_PORT"
    echo "POP3 127.0.0.1:$POP3_PORT ($POP3_USER/$POP3_PASS), SMTP 127.0.0.1:$SMTP_PORT, mailbox $DIR/smtp-mbox"
}

stop() {
    if [ -f "$DIR/dovecot.conf" ]; then
        /usr/sbin/dovecot -c "$DIR/dovecot.conf" stop 2>/dev/null || true
    fi
    if [ -f "$DIR/smtp.pid" ]; then
        kill "$(cat "$DIR/smtp.pid")" 2>/dev/null || true
        rm -f "$DIR/smtp.pid"
    fi
}

put() {
    [ $# -ge 1 ] || usage
    make_maildir "$DIR/Maildir"
    local f n=0 name
    for f in "$@"; do
        n=$((n + 1))
        name="$(date +%s).M$$P$n.$(hostname)"
        # Maildir files hold LF line ends; dovecot sends them as CRLF.
        sed 's/\r$//' "$f" > "$DIR/Maildir/tmp/$name"
        chown "$uid:$gid" "$DIR/Maildir/tmp/$name"
        mv "$DIR/Maildir/tmp/$name" "$DIR/Maildir/new/$name"
    done
    chown -R "$uid:$gid" "$DIR/Maildir"
}

case "$cmd" in
    start) start ;;
    stop) stop ;;
    put) put "$@" ;;
    *) usage ;;
esac
