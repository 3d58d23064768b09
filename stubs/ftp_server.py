#!/usr/bin/env python3
"""Stand-in for an FTP site (an outside host): Debian's pyftpdlib FTP server on 127.0.0.1
with one user who may read and write FOLDER.

Needs: apt-get install python3-pyftpdlib
Usage: /usr/bin/python3 stubs/ftp_server.py PORT FOLDER USER PASSWORD
"""
import sys
from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import FTPHandler
from pyftpdlib.servers import FTPServer

port, folder, user, password = int(sys.argv[1]), sys.argv[2], sys.argv[3], sys.argv[4]
authorizer = DummyAuthorizer()
authorizer.add_user(user, password, folder, perm="elradfmw")
FTPHandler.authorizer = authorizer
server = FTPServer(("127.0.0.1", port), FTPHandler)
print("ftp server stand-in on 127.0.0.1:%d" % port, flush=True)
server.serve_forever()
