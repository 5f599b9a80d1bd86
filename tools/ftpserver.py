#!/usr/bin/python3
"""FTP server for the shops' synchronisation areas (Debian's python3-pyftpdlib).

One account per shop: user = the shop's code, password = the FTPPassword setting; each home
holds IN/ (head office -> shop) and OUT/ (shop -> head office).

Usage: /usr/bin/python3 tools/ftpserver.py <port> <root folder> <password> <shop code>...
"""
import os
import sys

from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import FTPHandler
from pyftpdlib.servers import FTPServer


def main():
    if len(sys.argv) < 5:
        sys.exit(__doc__)
    port, root, password, shops = int(sys.argv[1]), os.path.abspath(sys.argv[2]), sys.argv[3], sys.argv[4:]
    authorizer = DummyAuthorizer()
    for shop in shops:
        home = os.path.join(root, shop)
        for folder in ("IN", "OUT"):
            os.makedirs(os.path.join(home, folder), exist_ok=True)
        authorizer.add_user(shop, password, home, perm="elradfmw")
    handler = FTPHandler
    handler.authorizer = authorizer
    FTPServer(("127.0.0.1", port), handler).serve_forever()


if __name__ == "__main__":
    main()
