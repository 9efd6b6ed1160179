# SMTP server for the authenticated-send test: Debian's aiosmtpd asking for STARTTLS and AUTH,
# with the localhost certificate that .ci/run makes. Mail is kept in a maildir.
# Usage: smtp_auth.py USER PASSWORD PORT MAILDIR
import ssl, sys, time
from aiosmtpd.controller import Controller
from aiosmtpd.handlers import Mailbox
from aiosmtpd.smtp import AuthResult

user, password, port, maildir = sys.argv[1:5]
context = ssl.create_default_context(ssl.Purpose.CLIENT_AUTH)
context.load_cert_chain("/usr/local/share/ca-certificates/sendmail-localhost.crt",
                        "/etc/ssl/private/sendmail-localhost.key")
# Mono's TLS offers only signature algorithms that OpenSSL's default level refuses.
context.set_ciphers("DEFAULT:@SECLEVEL=0")

def check(server, session, envelope, mechanism, data):
    return AuthResult(success=data.login.decode() == user and data.password.decode() == password)

Controller(Mailbox(maildir), hostname="127.0.0.1", port=int(port), tls_context=context,
           require_starttls=True, auth_required=True, authenticator=check).start()
while True:
    time.sleep(60)
