#!/usr/bin/python3
# Stand-in for the web-log receiver that Valtatia.Logging.WebListener posts to
# (Global_asax names http://weblog.example/Log.ashx). Not the real log service: it takes every
# POST (any path), answers 200 and appends the entry as one line to the log file (default
# .state/logs/weblog.txt under the repository root); GET answers with that file.
# WebListener posts a form with AppID, Level, Timestamp, Machine, Message and Exception.
#
# Usage: weblog_stub.py [--host H] [--port N] [--file PATH]   (default 127.0.0.1:8095; the site
# reaches it when weblog.example points at 127.0.0.1 and the receiver runs with --port 80).
import argparse
import datetime
import os
import threading
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import parse_qs

LOCK = threading.Lock()


class Handler(BaseHTTPRequestHandler):
    log_file = None

    def do_POST(self):
        length = int(self.headers.get("Content-Length") or 0)
        body = self.rfile.read(length).decode("utf-8", "replace")
        if "application/x-www-form-urlencoded" in (self.headers.get("Content-Type") or ""):
            f = {k: v[0] for k, v in parse_qs(body, keep_blank_values=True).items()}
            line = "%s [%s] %s app=%s %s: %s" % (f.get("Timestamp", ""), f.get("Level", ""), f.get("Machine", ""),
                                                 f.get("AppID", ""), self.path, f.get("Message", ""))
            if f.get("Exception"):
                line += "\n    " + f["Exception"].replace("\n", "\n    ")
        else:
            line = "%s %s: %s" % (datetime.datetime.now().isoformat(), self.path, body)
        with LOCK, open(self.log_file, "a", encoding="utf-8") as out:
            out.write(line.rstrip("\r\n") + "\n")
        self._answer(b"OK")

    def do_GET(self):
        data = b""
        if os.path.exists(self.log_file):
            with open(self.log_file, "rb") as f:
                data = f.read()
        self._answer(data)

    def _answer(self, data):
        self.send_response(200)
        self.send_header("Content-Type", "text/plain; charset=utf-8")
        self.send_header("Content-Length", str(len(data)))
        self.end_headers()
        self.wfile.write(data)

    def log_message(self, fmt, *args):
        pass


def main():
    root = os.path.abspath(os.path.join(os.path.dirname(__file__), "..", ".."))
    ap = argparse.ArgumentParser(description="web-log receiver stand-in")
    ap.add_argument("--host", default="127.0.0.1")
    ap.add_argument("--port", type=int, default=8095)
    ap.add_argument("--file", default=os.path.join(root, ".state", "logs", "weblog.txt"))
    a = ap.parse_args()
    os.makedirs(os.path.dirname(a.file), exist_ok=True)
    Handler.log_file = a.file
    server = ThreadingHTTPServer((a.host, a.port), Handler)
    print("web-log receiver on %s:%d, entries in %s" % (a.host, a.port, a.file), flush=True)
    try:
        server.serve_forever()
    except KeyboardInterrupt:
        pass


if __name__ == "__main__":
    main()
