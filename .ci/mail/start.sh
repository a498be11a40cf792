#!/usr/bin/env bash
# PEC mailbox and SMTP relay for the mail tests (tests/Sdk.Tests/PecMailTests.cs), from Debian's packages,
# on 127.0.0.1 only: dovecot (IMAP 1143 with STARTTLS, IMAPS 1993, LMTP delivery) and postfix (SMTP 2525,
# STARTTLS, AUTH through dovecot; mail for @pec.test goes to dovecot). One mailbox: pec@pec.test, password
# PecTest2026, with a 100 MB quota (the IMAP QUOTA extension). Self-signed certificate. Installs what is
# missing (as root), then waits until both listen.
set -euo pipefail
export PATH="$PATH:/usr/sbin:/sbin"
D=/tmp/ci-mail
if ! command -v dovecot >/dev/null || ! command -v postfix >/dev/null || [ ! -e /usr/lib/dovecot/lmtp ]; then
  echo "postfix postfix/main_mailer_type select No configuration" | debconf-set-selections
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y dovecot-imapd dovecot-lmtpd postfix
fi
mkdir -p "$D/mail" "$D/run"
chown mail:mail "$D/mail"
[ -f "$D/cert.pem" ] || openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj /CN=localhost \
  -keyout "$D/key.pem" -out "$D/cert.pem" 2>/dev/null
echo 'pec@pec.test:{PLAIN}PecTest2026::::::' > "$D/users"
cat > "$D/dovecot.conf" <<EOF
protocols = imap lmtp
listen = 127.0.0.1
base_dir = $D/run
log_path = $D/dovecot.log
ssl = yes
ssl_cert = <$D/cert.pem
ssl_key = <$D/key.pem
disable_plaintext_auth = no
auth_mechanisms = plain login
first_valid_uid = 8
mail_location = maildir:$D/mail/%u
mail_plugins = quota
protocol imap {
  mail_plugins = \$mail_plugins imap_quota
}
plugin {
  quota = maildir:User quota
  quota_rule = *:storage=100M
}
passdb {
  driver = passwd-file
  args = $D/users
}
userdb {
  driver = passwd-file
  args = $D/users
  default_fields = uid=mail gid=mail home=$D/mail/%u
}
service imap-login {
  inet_listener imap {
    port = 1143
  }
  inet_listener imaps {
    port = 1993
    ssl = yes
  }
}
service lmtp {
  inet_listener lmtp {
    port = 2424
  }
}
service auth {
  inet_listener {
    port = 12345
  }
}
EOF
doveadm -c "$D/dovecot.conf" stop 2>/dev/null || true
dovecot -c "$D/dovecot.conf"

touch /etc/postfix/main.cf
postconf -e inet_interfaces=loopback-only inet_protocols=ipv4 myhostname=mail.pec.test mydestination=localhost \
  alias_maps= alias_database= virtual_mailbox_domains=pec.test virtual_transport=lmtp:inet:127.0.0.1:2424 \
  smtpd_sasl_auth_enable=yes smtpd_sasl_type=dovecot smtpd_sasl_path=inet:127.0.0.1:12345 \
  smtpd_tls_cert_file="$D/cert.pem" smtpd_tls_key_file="$D/key.pem" smtpd_tls_security_level=may \
  smtpd_relay_restrictions="permit_sasl_authenticated reject_unauth_destination" \
  maillog_file=/var/log/ci-mail-postfix.log compatibility_level=3.6
postconf -MX smtp/inet
postconf -M 2525/inet="2525 inet n - n - - smtpd"
postconf -F '*/*/chroot = n'
postfix stop 2>/dev/null || true
postfix start

for i in $(seq 30); do
  (exec 3<>/dev/tcp/127.0.0.1/1993 && exec 4<>/dev/tcp/127.0.0.1/2525) 2>/dev/null && exit 0
  sleep 1
done
echo "mail servers did not start (see $D/dovecot.log, /var/log/ci-mail-postfix.log)" >&2
exit 1
