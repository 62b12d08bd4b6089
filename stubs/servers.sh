#!/usr/bin/env bash
# Starts the stand-in servers (servers.py) that MINOLIX backs up to, on 127.0.0.1 only: FTP,
# SFTP and SMTP with STARTTLS, each with its own root folder under ROOT, so that no upload lands
# on this machine's own folders. Points the name the code fixes, ftp01.backupserver.example, at
# 127.0.0.1, makes and trusts a certificate for the SMTP host name (localhost), and prints the
# SFTP host key's fingerprint as the settings dialog's SSH box takes it.
# Usage: servers.sh [ROOT] (as root). Environment: MINOLIX_USER, MINOLIX_PASSWORD (both "backup"),
# FTP_PORT (2121), SFTP_PORT (2222), SMTP_PORT (2525). The mail login is USER@backupserver.example.
set -euo pipefail
ROOT=${1:-/tmp/minolix-servers}
USER_NAME=${MINOLIX_USER:-backup}
PASSWORD=${MINOLIX_PASSWORD:-backup}
HERE=$(cd "$(dirname "$0")" && pwd)
mkdir -p "$ROOT/ftp" "$ROOT/sftp" "$ROOT/mail"

grep -q "ftp01.backupserver.example" /etc/hosts || echo "127.0.0.1 ftp01.backupserver.example" >>/etc/hosts

if [ ! -f "$ROOT/ssh_host_key" ]; then
  ssh-keygen -q -t ed25519 -N "" -f "$ROOT/ssh_host_key"
fi
if [ ! -f "$ROOT/smtp.crt" ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=MINOLIX local CA" \
    -keyout "$ROOT/ca.key" -out "$ROOT/ca.crt" 2>/dev/null
  openssl req -newkey rsa:2048 -nodes -subj "/CN=localhost" -keyout "$ROOT/smtp.key" -out "$ROOT/smtp.csr" 2>/dev/null
  printf 'subjectAltName=DNS:localhost\n' >"$ROOT/smtp.ext"
  openssl x509 -req -in "$ROOT/smtp.csr" -CA "$ROOT/ca.crt" -CAkey "$ROOT/ca.key" -CAcreateserial \
    -days 3650 -extfile "$ROOT/smtp.ext" -out "$ROOT/smtp.crt" 2>/dev/null
  cp "$ROOT/ca.crt" /usr/local/share/ca-certificates/minolix-local-ca.crt
  update-ca-certificates >/dev/null 2>&1
  cert-sync --quiet /etc/ssl/certs/ca-certificates.crt >/dev/null 2>&1 || true
fi

if [ -f "$ROOT/servers.pid" ] && kill "$(cat "$ROOT/servers.pid")" 2>/dev/null; then
  while kill -0 "$(cat "$ROOT/servers.pid")" 2>/dev/null; do sleep 0.2; done
fi
/usr/bin/python3 "$HERE/servers.py" "$ROOT" "$USER_NAME" "$PASSWORD" "${FTP_PORT:-2121}" "${SFTP_PORT:-2222}" \
  "${SMTP_PORT:-2525}" >"$ROOT/servers.log" 2>&1 &
echo $! >"$ROOT/servers.pid"
for _ in $(seq 50); do grep -q "servers ready" "$ROOT/servers.log" && break; sleep 0.2; done
grep -q "servers ready" "$ROOT/servers.log" || { cat "$ROOT/servers.log"; exit 1; }

FINGERPRINT="ssh-ed25519 255 $(ssh-keygen -l -E sha256 -f "$ROOT/ssh_host_key.pub" | awk '{print $2}' | sed 's/^SHA256://')"
echo "$FINGERPRINT" >"$ROOT/fingerprint.txt"
echo "FTP on port ${FTP_PORT:-2121}, SFTP on ${SFTP_PORT:-2222}, SMTP on ${SMTP_PORT:-2525}; user $USER_NAME, root $ROOT"
echo "SSH fingerprint: $FINGERPRINT"
