#!/usr/bin/env python3
"""Stand-in for the maker's web server, on this machine only (the program's resources point at
http://localhost:8731/). Usage: server.py [port] [latest version]

POST /update   compares the posted version with the latest one: <status>1</status> when the
               program is current, else <status>0</status>.
POST /license  always refuses the key: <status>0</status>.
GET  any page  a plain page naming it (support, buy, lost key, download)."""
import sys
from http.server import BaseHTTPRequestHandler, HTTPServer
from urllib.parse import parse_qs

PORT = int(sys.argv[1]) if len(sys.argv) > 1 else 8731
LATEST = sys.argv[2] if len(sys.argv) > 2 else "1.0.0"


def version(text):
    return tuple(int(part) for part in text.split(".") if part.isdigit())


class Handler(BaseHTTPRequestHandler):
    def answer(self, body):
        data = body.encode()
        self.send_response(200)
        self.send_header("Content-Type", "text/html")
        self.send_header("Content-Length", str(len(data)))
        self.end_headers()
        self.wfile.write(data)

    def do_POST(self):
        form = parse_qs(self.rfile.read(int(self.headers.get("Content-Length", 0))).decode())
        current = 0
        if self.path == "/update":
            current = int(version(form.get("version", [""])[0]) >= version(LATEST))
        self.answer("<status>%d</status>" % current)

    def do_GET(self):
        self.answer("<html><body>MelsaNor %s page</body></html>" % self.path.strip("/"))


if __name__ == "__main__":
    HTTPServer(("localhost", PORT), Handler).serve_forever()
