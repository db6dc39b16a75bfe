# FTPS peer of FTPTests on 127.0.0.1 (Debian python3-pyftpdlib, python3-openssl):
# /usr/bin/python3 ftps_server.py <root> <port> <pem with certificate and key>; user tripcon, password secret
import sys
from OpenSSL import SSL
from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import TLS_FTPHandler
from pyftpdlib.servers import FTPServer

root, port, cert = sys.argv[1], int(sys.argv[2]), sys.argv[3]
auth = DummyAuthorizer()
auth.add_user("tripcon", "secret", root, perm="elradfmw")
ctx = SSL.Context(SSL.SSLv23_METHOD)
ctx.use_certificate_chain_file(cert)
ctx.use_privatekey_file(cert)
TLS_FTPHandler.ssl_context = ctx
TLS_FTPHandler.authorizer = auth
FTPServer(("127.0.0.1", port), TLS_FTPHandler).serve_forever()
