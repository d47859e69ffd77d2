#!/usr/bin/env python3
"""Stand-in for the vendor's licence and registration web service, on this machine only.

The program's licence client (BS_BO_App_Main.Updater and Register) posts a form with the product
GUID, type and user to <LICENCE_SERVICE_URL>activate, register or subscription. This server
answers every such request with a refusal and a message ("STATUS=REFUSED" and "MESSAGE=..."
lines); it never grants anything. Any other path is answered 404.

    python3 stubs/licence_service.py [PORT]

listens on 127.0.0.1 (no PORT or 0: a free port) and prints its address as its first line.
"""
import sys
from http.server import BaseHTTPRequestHandler, HTTPServer
from urllib.parse import parse_qs

REQUESTS = {"/activate": "Product activation", "/register": "Registration", "/subscription": "Subscription"}


class Handler(BaseHTTPRequestHandler):
    def do_POST(self):
        if self.path not in REQUESTS:
            self.send_error(404)
            return
        length = int(self.headers.get("Content-Length") or 0)
        fields = parse_qs(self.rfile.read(length).decode("utf-8"))
        guid = (fields.get("PRODUCT_GUID") or [""])[0].strip()
        if guid:
            message = "%s refused: the licence service knows no product code %s." % (REQUESTS[self.path], guid)
        else:
            message = "%s refused: the licence service grants no trial." % REQUESTS[self.path]
        body = "STATUS=REFUSED\r\nMESSAGE=" + message + "\r\n"
        data = body.encode("utf-8")
        self.send_response(200)
        self.send_header("Content-Type", "text/plain; charset=utf-8")
        self.send_header("Content-Length", str(len(data)))
        self.end_headers()
        self.wfile.write(data)


if __name__ == "__main__":
    server = HTTPServer(("127.0.0.1", int(sys.argv[1]) if len(sys.argv) > 1 else 0), Handler)
    print("http://127.0.0.1:%d/" % server.server_port, flush=True)
    server.serve_forever()
