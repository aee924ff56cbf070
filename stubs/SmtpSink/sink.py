# Stand-in for the SMTP server that Zenbevel and Autoalert send their mail through.
# A local sink: it accepts every message on 127.0.0.1 and stores it, as received, in one .eml
# file per message; nothing is relayed. Built on Debian's python3-aiosmtpd.
# Settings: ZB_SMTPHOST (127.0.0.1), ZB_SMTPPORT (2525), ZB_MAIL_DIR (<repo>/.data/mail).
import asyncio
import os
import signal
import uuid
from datetime import datetime

from aiosmtpd.controller import Controller
from aiosmtpd.smtp import AuthResult

ROOT = os.path.abspath(os.path.join(os.path.dirname(__file__), "..", ".."))
HOST = os.environ.get("ZB_SMTPHOST", "127.0.0.1")
PORT = int(os.environ.get("ZB_SMTPPORT", "2525"))
MAIL_DIR = os.environ.get("ZB_MAIL_DIR", os.path.join(ROOT, ".data", "mail"))


class StoreHandler:
    async def handle_DATA(self, server, session, envelope):
        os.makedirs(MAIL_DIR, exist_ok=True)
        name = datetime.now().strftime("%Y%m%d-%H%M%S-%f") + "-" + uuid.uuid4().hex[:8] + ".eml"
        data = envelope.original_content or envelope.content
        if isinstance(data, str):
            data = data.encode("utf-8")
        head = ("X-Sink-Mail-From: %s\r\nX-Sink-Rcpt-To: %s\r\n"
                % (envelope.mail_from, ", ".join(envelope.rcpt_tos))).encode("utf-8")
        tmp = os.path.join(MAIL_DIR, "." + name)
        with open(tmp, "wb") as f:
            f.write(head + data)
        os.replace(tmp, os.path.join(MAIL_DIR, name))
        print("stored %s from %s to %s" % (name, envelope.mail_from, ", ".join(envelope.rcpt_tos)), flush=True)
        return "250 Message accepted for delivery"


def accept_any_login(server, session, envelope, mechanism, auth_data):
    # The program always logs in with its configured mail account; a sink takes any login.
    return AuthResult(success=True)


def main():
    os.makedirs(MAIL_DIR, exist_ok=True)
    # AUTH is offered without TLS and any login passes; STARTTLS is not offered.
    controller = Controller(StoreHandler(), hostname=HOST, port=PORT, decode_data=False,
                            authenticator=accept_any_login, auth_require_tls=False)
    controller.start()
    print("SMTP sink on %s:%d, mail stored in %s" % (HOST, PORT, MAIL_DIR), flush=True)
    loop = asyncio.new_event_loop()
    stop = asyncio.Event()
    for sig in (signal.SIGINT, signal.SIGTERM):
        loop.add_signal_handler(sig, stop.set)
    try:
        loop.run_until_complete(stop.wait())
    finally:
        controller.stop()


if __name__ == "__main__":
    main()
