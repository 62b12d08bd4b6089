# Stand-in for the backup company's servers: the FTP, SFTP and SMTP servers that MINOLIX sends to,
# on 127.0.0.1 only, each with its own root folder under ROOT. Started by servers.sh.
# Usage: servers.py ROOT USER PASSWORD FTP_PORT SFTP_PORT SMTP_PORT
import asyncio
import os
import ssl
import sys
import threading
import time

import asyncssh
from aiosmtpd.controller import Controller
from aiosmtpd.smtp import AuthResult
from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import FTPHandler
from pyftpdlib.servers import FTPServer

root, user, password = sys.argv[1], sys.argv[2], sys.argv[3]
ftp_port, sftp_port, smtp_port = (int(port) for port in sys.argv[4:7])
mail_user = user + "@backupserver.example"

# FTP: one user in its own root folder.
authorizer = DummyAuthorizer()
authorizer.add_user(user, password, root + "/ftp", perm="elradfmwMT")
FTPHandler.authorizer = authorizer
ftp = FTPServer(("127.0.0.1", ftp_port), FTPHandler)
threading.Thread(target=ftp.serve_forever, daemon=True).start()


# SMTP: STARTTLS, then login accepting only the mail user; each message kept as a file.
class Mailbox:
    async def handle_DATA(self, server, session, envelope):
        name = "%s/mail/%d.eml" % (root, time.time_ns())
        with open(name, "wb") as message:
            message.write(envelope.original_content)
        return "250 OK"


def authenticate(server, session, envelope, mechanism, auth_data):
    return AuthResult(success=auth_data.login.decode() == mail_user and auth_data.password.decode() == password,
                      handled=False)


tls = ssl.create_default_context(ssl.Purpose.CLIENT_AUTH)
tls.load_cert_chain(root + "/smtp.crt", root + "/smtp.key")
# Mono's TLS client offers only older versions and signature algorithms.
tls.minimum_version = ssl.TLSVersion.TLSv1
tls.set_ciphers("DEFAULT:@SECLEVEL=0")
smtp = Controller(Mailbox(), hostname="127.0.0.1", port=smtp_port, tls_context=tls, require_starttls=True,
                  authenticator=authenticate, auth_required=True, server_hostname="localhost")
smtp.start()


# SFTP: password login, chrooted to its own root folder.
class SshServer(asyncssh.SSHServer):
    def begin_auth(self, username):
        return True

    def password_auth_supported(self):
        return True

    def validate_password(self, username, given):
        return username == user and given == password


async def serve_sftp():
    await asyncssh.listen("127.0.0.1", sftp_port, server_host_keys=[root + "/ssh_host_key"], reuse_address=True,
                          server_factory=SshServer,
                          sftp_factory=lambda channel: asyncssh.SFTPServer(channel, chroot=root + "/sftp"))
    print("servers ready", flush=True)
    await asyncio.Event().wait()


try:
    asyncio.run(serve_sftp())
finally:
    os._exit(1)  # also when a server can't start: no half-started process keeps the ports
