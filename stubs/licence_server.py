#!/usr/bin/env python3
"""Stand-in for the vendor's licence server (its activation and subscription check service).

Listens on 127.0.0.1:8080, where the program sends its licence requests when its IsTestMode
setting is True, and refuses every request: it activates and renews nothing. Each request is
printed as its method, its path and the names of its form fields.
"""
from http.server import BaseHTTPRequestHandler, HTTPServer
from urllib.parse import parse_qs


class Refuse(BaseHTTPRequestHandler):
    def do_POST(self):
        body = self.rfile.read(int(self.headers.get("Content-Length") or 0)).decode("utf-8", "replace")
        print(self.command, self.path, " ".join(sorted(parse_qs(body))), flush=True)
        reply = b"Refused: this stand-in activates nothing."
        self.send_response(403)
        self.send_header("Content-Type", "text/plain")
        self.send_header("Content-Length", str(len(reply)))
        self.end_headers()
        self.wfile.write(reply)

    do_GET = do_POST

    def log_message(self, *args):
        pass


HTTPServer(("127.0.0.1", 8080), Refuse).serve_forever()
