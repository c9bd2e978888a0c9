#!/usr/bin/env python3
"""Stand-in for the vendor's web site and update download server, on 127.0.0.1.

The program reaches it as its HTTP proxy (http_proxy=http://127.0.0.1:PORT), so the fixed site
names in the code stay as they are. A GET of "/" on any host answers the connection check; any
other path is served from FOLDER by the request's path (http://updates.example/files/app.exe gives
FOLDER/files/app.exe), and a file that FOLDER lacks is a 404.

Usage: update-site.py FOLDER [PORT]   PORT 0, or none, takes a free port; the port is printed.
"""
import http.server
import os
import sys
import urllib.parse


class Handler(http.server.BaseHTTPRequestHandler):
    def do_GET(self):
        # Through a proxy the request line holds the whole address
        path = urllib.parse.unquote(urllib.parse.urlsplit(self.path).path)
        if path in ("", "/"):
            self.answer(200, b"<html><body>Update site</body></html>")
            return
        file = os.path.realpath(os.path.join(FOLDER, path.lstrip("/")))
        if not file.startswith(FOLDER + os.sep) or not os.path.isfile(file):
            self.answer(404, b"Not Found")
            return
        with open(file, "rb") as f:
            self.answer(200, f.read())

    def log_message(self, format, *args):
        pass

    def answer(self, status, body):
        self.send_response(status)
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)


if __name__ == "__main__":
    FOLDER = os.path.realpath(sys.argv[1])
    server = http.server.ThreadingHTTPServer(("127.0.0.1", int(sys.argv[2]) if len(sys.argv) > 2 else 0), Handler)
    print(server.server_address[1], flush=True)
    server.serve_forever()
