#!/usr/bin/python3
# Stand-in for the shop's SMTP server (the mail host that Config.SmtpHost/SmtpPort name).
# Not a real mail server: it accepts mail on 127.0.0.1 (default port 2525), with no TLS, after
# AUTH PLAIN, LOGIN or XOAUTH2, and keeps every message as a .eml file in the mail folder
# (default .state/mail under the repository root). Nothing is delivered anywhere.
#
# Each saved file starts with these header lines, so tests can check how the mail came in:
#   X-Stub-Auth: <mechanism> <user>     (PLAIN, LOGIN or XOAUTH2)
#   X-Stub-Mail-From: <envelope sender>
#   X-Stub-Rcpt-To: <envelope recipients, comma separated; Bcc recipients show only here>
# Test hook: a recipient in the domain "reject.invalid" is refused with 550, so a send fails.
#
# Uses Debian's python3-aiosmtpd.   Usage: smtp_stub.py [--host H] [--port N] [--mail-dir DIR]
import argparse
import base64
import os
import signal
import sys
from datetime import datetime

from aiosmtpd.controller import Controller
from aiosmtpd.smtp import MISSING, AuthResult, LoginPassword

REJECT_DOMAIN = "@reject.invalid"


class Auth:
    def __init__(self, mechanism, login):
        self.mechanism = mechanism
        self.login = login


def authenticator(server, session, envelope, mechanism, auth_data):
    # PLAIN and LOGIN: any user with a non-empty password is let in.
    if isinstance(auth_data, LoginPassword) and auth_data.login and auth_data.password:
        return AuthResult(success=True, auth_data=Auth(mechanism, auth_data.login.decode("utf-8", "replace")))
    return AuthResult(success=False, handled=False)


class Handler:
    def __init__(self, mail_dir):
        self.mail_dir = mail_dir
        self.count = 0

    async def auth_XOAUTH2(self, server, args):
        # Client response: base64("user=<user>\x01auth=Bearer <token>\x01\x01"), either on the
        # AUTH line or after an empty 334 challenge.
        if len(args) == 1:
            blob = await server.challenge_auth("")
            if blob is MISSING:
                return AuthResult(success=False, handled=True)
        else:
            try:
                blob = base64.b64decode(args[1], validate=True)
            except Exception:
                await server.push("501 5.5.2 Can't decode base64")
                return AuthResult(success=False, handled=True)
        fields = dict(p.split("=", 1) for p in blob.decode("utf-8", "replace").split("\x01") if "=" in p)
        user = fields.get("user", "")
        token = fields.get("auth", "")
        if user and token.startswith("Bearer ") and len(token) > len("Bearer "):
            return AuthResult(success=True, auth_data=Auth("XOAUTH2", user))
        # RFC 7628 style failure: a 334 with the error, the client answers with an empty line.
        error = base64.b64encode(b'{"status":"401","schemes":"bearer","scope":"https://outlook.office.com/SMTP.Send"}')
        await server.push("334 " + error.decode("ascii"))
        await server._reader.readline()
        return AuthResult(success=False, handled=False, message="535 5.7.3 Authentication unsuccessful")

    async def handle_RCPT(self, server, session, envelope, address, rcpt_options):
        if address.lower().endswith(REJECT_DOMAIN):
            return "550 5.1.1 Recipient rejected (stand-in test domain)"
        envelope.rcpt_tos.append(address)
        return "250 OK"

    async def handle_DATA(self, server, session, envelope):
        auth = session.auth_data
        self.count += 1
        name = "%s-%06d-%s.eml" % (datetime.now().strftime("%Y%m%d-%H%M%S-%f"), self.count, auth.mechanism if auth else "NOAUTH")
        head = "X-Stub-Auth: %s %s\r\nX-Stub-Mail-From: %s\r\nX-Stub-Rcpt-To: %s\r\n" % (
            auth.mechanism if auth else "NONE", auth.login if auth else "",
            envelope.mail_from, ", ".join(envelope.rcpt_tos))
        tmp = os.path.join(self.mail_dir, "." + name + ".tmp")
        with open(tmp, "wb") as f:
            f.write(head.encode("utf-8"))
            f.write(envelope.original_content)
        os.replace(tmp, os.path.join(self.mail_dir, name))
        return "250 Message accepted for delivery"


def main():
    root = os.path.abspath(os.path.join(os.path.dirname(__file__), "..", ".."))
    ap = argparse.ArgumentParser(description="SMTP stand-in")
    ap.add_argument("--host", default="127.0.0.1")
    ap.add_argument("--port", type=int, default=2525)
    ap.add_argument("--mail-dir", default=os.path.join(root, ".state", "mail"))
    a = ap.parse_args()
    os.makedirs(a.mail_dir, exist_ok=True)
    controller = Controller(Handler(a.mail_dir), hostname=a.host, port=a.port,
                            authenticator=authenticator, auth_required=True, auth_require_tls=False)
    controller.start()
    print("SMTP stand-in on %s:%d, mail in %s" % (a.host, a.port, a.mail_dir), flush=True)
    signal.signal(signal.SIGTERM, lambda *_: sys.exit(0))
    try:
        while True:
            signal.pause()
    except KeyboardInterrupt:
        pass
    finally:
        controller.stop()


if __name__ == "__main__":
    main()
