# Stand-in for the SMTP server the e-mail jobs send through (estoque.ini smtp/porta/usuario/senha): an aiosmtpd
# handler that keeps each message it receives as a numbered .eml file in the folder it is given, so a test can
# read what a job sent. Started by start.sh (python3 -m aiosmtpd -c caixa.Caixa FOLDER); it relays nothing.
import os


class Caixa:
    def __init__(self, pasta="mensagens"):
        self.pasta = os.path.abspath(pasta)
        os.makedirs(self.pasta, exist_ok=True)

    @classmethod
    def from_cli(cls, parser, *args):
        return cls(*args)

    async def handle_DATA(self, server, session, envelope):
        nome = os.path.join(self.pasta, "%06d.eml" % (len(os.listdir(self.pasta)) + 1))
        with open(nome + ".tmp", "wb") as f:
            f.write(b"X-Envelope-From: " + envelope.mail_from.encode() + b"\r\n")
            f.write(b"X-Envelope-To: " + ", ".join(envelope.rcpt_tos).encode() + b"\r\n")
            f.write(envelope.original_content or envelope.content)
        os.replace(nome + ".tmp", nome)
        return "250 Message accepted for delivery"
