# SMTP server for the tests, on Debian's aiosmtpd. Mail is kept in a maildir; a mailbox whose
# name starts with "refuse" is refused (550). Given a user and a password, it asks for STARTTLS
# and AUTH, with the localhost certificate that .ci/run makes.
# Usage: smtp_test.py PORT MAILDIR [USER PASSWORD]
import ssl, sys, time
from aiosmtpd.controller import Controller
from aiosmtpd.handlers import Mailbox
from aiosmtpd.smtp import AuthResult


class Boite(Mailbox):
    async def handle_RCPT(self, server, session, envelope, address, rcpt_options):
        if address.startswith("refuse"):
            return "550 mailbox unavailable"
        envelope.rcpt_tos.append(address)
        return "250 OK"


def verifier(server, session, envelope, mechanism, data):
    return AuthResult(success=[data.login.decode(), data.password.decode()] == sys.argv[3:5])


options = {}
if len(sys.argv) > 3:
    context = ssl.create_default_context(ssl.Purpose.CLIENT_AUTH)
    context.load_cert_chain("/usr/local/share/ca-certificates/sendmail-localhost.crt",
                            "/etc/ssl/private/sendmail-localhost.key")
    # Mono's TLS offers only signature algorithms that OpenSSL's default level refuses.
    context.set_ciphers("DEFAULT:@SECLEVEL=0")
    options = dict(tls_context=context, require_starttls=True, auth_required=True, authenticator=verifier)
Controller(Boite(sys.argv[2]), hostname="127.0.0.1", port=int(sys.argv[1]), **options).start()
while True:
    time.sleep(60)
