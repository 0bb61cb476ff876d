"""Stand-in for the SMTP server that SendMyEmail sends through; aiosmtpd does the SMTP work.
Listens on localhost, offers STARTTLS with a self-signed certificate for "localhost" made at
its start (under a new name each time, and trusted for this user's Mono through cert-sync),
accepts AUTH only for the one user and password it is given, and saves each message it accepts
as a file in a folder that it prints.
Usage: /usr/bin/python3 smtp.py PORT USER PASSWORD FOLDER"""
import os, ssl, subprocess, sys, tempfile, time
from aiosmtpd.controller import Controller
from aiosmtpd.smtp import AuthResult

port, user, password, folder = int(sys.argv[1]), sys.argv[2], sys.argv[3], sys.argv[4]
os.makedirs(folder, exist_ok=True)
certs = tempfile.mkdtemp()
cert, key = os.path.join(certs, "cert.pem"), os.path.join(certs, "key.pem")
subprocess.run(["openssl", "req", "-x509", "-newkey", "rsa:2048", "-nodes", "-days", "2",
                "-subj", "/CN=localhost/O=ExtIpCheck stand-in %d" % time.time_ns(), "-addext", "subjectAltName=DNS:localhost",
                "-keyout", key, "-out", cert], check=True, capture_output=True)
subprocess.run(["cert-sync", "--quiet", "--user", cert], check=True, capture_output=True)
context = ssl.create_default_context(ssl.Purpose.CLIENT_AUTH)
context.set_ciphers("DEFAULT:@SECLEVEL=0")
context.load_cert_chain(cert, key)


def authenticate(server, session, envelope, mechanism, data):
    ok = data.login.decode() == user and data.password.decode() == password
    return AuthResult(success=ok, handled=False)


class Handler:
    count = 0

    async def handle_DATA(self, server, session, envelope):
        Handler.count += 1
        name = os.path.join(folder, "%d-%03d.eml" % (time.time_ns(), Handler.count))
        with open(name, "wb") as f:
            f.write(b"X-Rcpt-To: " + ", ".join(envelope.rcpt_tos).encode() + b"\r\n")
            f.write(envelope.original_content)
        return "250 Message accepted"


controller = Controller(Handler(), hostname="localhost", port=port, tls_context=context,
                        require_starttls=True, authenticator=authenticate, auth_required=True)
controller.start()
print("SMTP stand-in on localhost:%d, messages in %s" % (port, folder), flush=True)
try:
    while True:
        time.sleep(3600)
except KeyboardInterrupt:
    pass
finally:
    controller.stop()
