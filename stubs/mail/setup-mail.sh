#!/bin/bash
# Mail stand-in: the secure health mail (MSSanté) and the transmission mailbox on this machine, with
# Debian's postfix (SMTP: 25, and 587 with STARTTLS) and dovecot (IMAP: 143, 993; POP3: 110, 995) on
# 127.0.0.1. It makes a certificate authority, the servers' certificate and the practice's (issued by
# it), gives one mailbox (password demo) to each MSSanté address of the directory sample
# (001_Teltarex/data/annuaire), puts the practice certificate in Mono's X509 store "My" of the
# machine with the authority among its trusted roots, and serves on 127.0.0.1:18033 (python3's
# http.server) the MSSanté autoconfig answer (autoconfig.xml) and the health directory's update
# ZIPs. Like the servers, its state is the machine's (/var/lib/teltarex-mail). Called by start.sh
# and test.sh; safe to call again.
ici="$(cd "$(dirname "$0")" && pwd)"
etat=/var/lib/teltarex-mail; boites=/var/mail/teltarex; annuaire="$ici/../../001_Teltarex/data/annuaire"
mkdir -p "$etat/www/mail" "$etat/www/annuaire"
cd "$etat"
if [ ! -f structure.p12 ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=AC locale Teltarex" -keyout ac.key -out ac.pem
  signe() { # signe NAME SUBJECT EXTENSIONS
    openssl req -newkey rsa:2048 -nodes -subj "$2" -keyout "$1.key" -out "$1.csr"
    openssl x509 -req -in "$1.csr" -CA ac.pem -CAkey ac.key -CAcreateserial -days 3650 -extfile <(echo "$3") -out "$1.pem"
  }
  signe serveur "/CN=localhost" "subjectAltName=DNS:localhost,IP:127.0.0.1"
  signe structure "/CN=810000000017/SN=DEMONSTRATION/GN=Docteur/O=CABINET DE DEMONSTRATION" "extendedKeyUsage=clientAuth"
  openssl pkcs12 -export -passout pass:demo -in structure.pem -inkey structure.key -out structure.p12 -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1
fi 2>/dev/null
# The practice certificate (with its key) in the store "My" of the machine, the authority trusted.
certmgr -list -c -m My | grep 810000000017 >/dev/null || {
  certmgr -add -c -m -p demo My structure.p12
  certmgr -importKey -m -p demo My structure.p12
  cert-sync ac.pem; } >/dev/null
# The mailboxes: postfix delivers them (as the user mail), dovecot serves them. Mail for other
# domains (the transmission's) is accepted and held in the queue: nothing leaves this machine.
install -d -o mail -g mail "$boites"
: > virtual; : > utilisateurs
for a in $(awk -F'|' 'FNR > 1 { print $2 }' "$annuaire"/Extraction_Correspondance_MSSante*.txt); do
  echo "$a ${a#*@}/${a%@*}/" >> virtual; echo "$a:{PLAIN}demo" >> utilisateurs
done
postconf -e "inet_interfaces = loopback-only" "inet_protocols = ipv4" "mynetworks = 127.0.0.0/8" \
  "smtpd_tls_cert_file = $etat/serveur.pem" "smtpd_tls_key_file = $etat/serveur.key" "smtpd_tls_security_level = may" \
  "virtual_mailbox_domains = medecin.mssante.fr" "virtual_mailbox_base = $boites" "virtual_mailbox_maps = texthash:$etat/virtual" \
  "virtual_uid_maps = static:8" "virtual_gid_maps = static:8" "virtual_minimum_uid = 8" "maillog_file = /var/log/postfix.log" \
  "default_transport = smtp" "defer_transports = smtp"
postconf -M "submission/inet = submission inet n - n - - smtpd"
postconf -P "submission/inet/smtpd_tls_security_level = encrypt"
postconf -F "smtp/inet/chroot = n"
postfix status 2>/dev/null && postfix reload 2>/dev/null || postfix start 2>/dev/null
cat > dovecot.conf <<EOF
protocols = imap pop3
listen = 127.0.0.1
ssl_cert = <$etat/serveur.pem
ssl_key = <$etat/serveur.key
disable_plaintext_auth = no
first_valid_uid = 8
mail_location = maildir:$boites/%d/%n
log_path = $etat/dovecot.log
passdb {
  driver = passwd-file
  args = $etat/utilisateurs
}
userdb {
  driver = static
  args = uid=mail gid=mail home=$boites/%d/%n
}
EOF
if pidof dovecot >/dev/null; then dovecot -c dovecot.conf reload; else dovecot -c dovecot.conf </dev/null &>/dev/null; fi
# The autoconfig answer and the directory's update ZIPs, on 127.0.0.1:18033.
cp "$ici/autoconfig.xml" www/mail/config-v1.1.xml
for x in PS_LibreAcces Extraction_Correspondance_MSSante; do
  (cd "$annuaire" && python3 -m zipfile -c "$etat/www/annuaire/$x.zip" $x*.txt)
done
if ! (exec 3<>/dev/tcp/127.0.0.1/18033) 2>/dev/null; then
  setsid python3 -m http.server 18033 --bind 127.0.0.1 --directory "$etat/www" >/dev/null 2>&1 </dev/null &
fi
exit 0
