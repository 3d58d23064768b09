#!/usr/bin/env python3
"""Stand-in for the program's update server (an outside host that cannot be had here).

A tiny HTTP server on 127.0.0.1 that the program reaches through its own proxy setting
(proxy dialog: "manual proxy", server 127.0.0.1, port as below). It answers any request,
whether in proxy form (GET http://host/path) or plain (GET /path), by the end of the path:
  ..._current.txt  -> update/current.txt  (the newest version number)
  ..._details.txt  -> update/details.txt  (what the new version brings)
  ...Upd.exe       -> update/installer.txt (a placeholder for the installer)
anything else gets 404.

Usage: python3 stubs/update_server.py [PORT]   (default 8765)
"""
import os
import sys
from http.server import BaseHTTPRequestHandler, HTTPServer
from urllib.parse import urlparse

HERE = os.path.join(os.path.dirname(os.path.abspath(__file__)), "update")
FILES = (("_current.txt", "current.txt"), ("_details.txt", "details.txt"), ("Upd.exe", "installer.txt"))


class Handler(BaseHTTPRequestHandler):
    def do_GET(self):
        path = urlparse(self.path).path
        for ending, name in FILES:
            if path.endswith(ending):
                with open(os.path.join(HERE, name), "rb") as f:
                    body = f.read()
                self.send_response(200)
                self.send_header("Content-Type", "application/octet-stream" if name == "installer.txt" else "text/plain")
                self.send_header("Content-Length", str(len(body)))
                self.end_headers()
                self.wfile.write(body)
                return
        self.send_error(404)


if __name__ == "__main__":
    port = int(sys.argv[1]) if len(sys.argv) > 1 else 8765
    server = HTTPServer(("127.0.0.1", port), Handler)
    print("update server stand-in on 127.0.0.1:%d" % port, flush=True)
    server.serve_forever()
