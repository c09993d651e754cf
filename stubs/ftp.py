#!/usr/bin/python3
"""Local stand-in for the print shop's FTP server, on Debian's pyftpdlib: one user, one writable
folder, on 127.0.0.1:2121. Usage: ftp.py FOLDER USER PASSWORD.
SIZE is answered in ASCII mode too: Mono's FtpWebRequest sends it without TYPE I first, where the
.NET Framework switches to binary."""
import sys
from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import FTPHandler
from pyftpdlib.servers import FTPServer


class Manejador(FTPHandler):
    def ftp_SIZE(self, path):
        tipo, self._current_type = self._current_type, 'i'
        try:
            return FTPHandler.ftp_SIZE(self, path)
        finally:
            self._current_type = tipo


carpeta, usuario, clave = sys.argv[1:4]
Manejador.authorizer = DummyAuthorizer()
Manejador.authorizer.add_user(usuario, clave, carpeta, perm='elradfmwMT')
FTPServer(('127.0.0.1', 2121), Manejador).serve_forever()
