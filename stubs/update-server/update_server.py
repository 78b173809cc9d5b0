#!/usr/bin/env python3
"""Stand-in for the ONE update server (www.pelvoza.example, downloads.example).

It serves files from files/<host>/<path> beside this script and also works as
the HTTP proxy that Mono's WebClient uses when http_proxy=http://127.0.0.1:PORT
is set: a proxy request line carries the absolute URL
(GET http://host/path HTTP/1.1); a plain request names the host in its Host
header. Unknown hosts or paths give 404. Standard library only.

Run:  python3 update_server.py [--port 8765]
"""
import argparse
import os
import sys
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import urlsplit, unquote

BIND = "127.0.0.1"
ROOT = os.path.join(os.path.dirname(os.path.abspath(__file__)), "files")
TYPES = {".txt": "text/plain; charset=utf-8", ".zip": "application/zip"}


def resolve(target, host_header):
    """Map a request target (absolute URL or path) to a file under ROOT, or None."""
    if target.startswith("http://") or target.startswith("https://"):
        parts = urlsplit(target)
        host, path = parts.hostname or "", parts.path
    else:
        host = (host_header or "").split(":")[0]
        path = urlsplit(target).path
    host = host.lower()
    segments = [s for s in unquote(path).split("/") if s]
    if not host or not segments or any(s in (".", "..") for s in segments):
        return None
    if host.startswith(".") or "/" in host:
        return None
    full = os.path.join(ROOT, host, *segments)
    if not os.path.realpath(full).startswith(os.path.realpath(ROOT) + os.sep):
        return None
    return full if os.path.isfile(full) else None


class Handler(BaseHTTPRequestHandler):
    protocol_version = "HTTP/1.1"

    def _serve(self, body):
        path = resolve(self.path, self.headers.get("Host"))
        if path is None:
            data = b"404 Not Found\n"
            self.send_response(404)
            self.send_header("Content-Type", "text/plain; charset=utf-8")
        else:
            with open(path, "rb") as f:
                data = f.read()
            self.send_response(200)
            ext = os.path.splitext(path)[1].lower()
            self.send_header("Content-Type", TYPES.get(ext, "application/octet-stream"))
        self.send_header("Content-Length", str(len(data)))
        self.end_headers()
        if body:
            self.wfile.write(data)

    def do_GET(self):
        self._serve(True)

    def do_HEAD(self):
        self._serve(False)

    def log_message(self, fmt, *args):
        sys.stderr.write("update_server: %s\n" % (fmt % args))


def main():
    ap = argparse.ArgumentParser(description=__doc__.splitlines()[0])
    ap.add_argument("--port", type=int, default=8765)
    ap.add_argument("--bind", default=BIND, choices=[BIND],
                    help="address to listen on (fixed to 127.0.0.1)")
    args = ap.parse_args()
    server = ThreadingHTTPServer((args.bind, args.port), Handler)
    print("update_server ready on http://%s:%d serving %s" % (args.bind, server.server_address[1], ROOT),
          flush=True)
    try:
        server.serve_forever()
    except KeyboardInterrupt:
        pass
    finally:
        server.server_close()


if __name__ == "__main__":
    main()
