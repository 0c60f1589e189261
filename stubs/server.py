#!/usr/bin/env python3
"""Stand-in for the update server that 001_update downloads from: serves the files of one folder
over HTTP on 127.0.0.1. A GET answers 200 with Content-Length; a GET with a Range header from
HttpWebRequest.AddRange (bytes=N-) answers 206 with the bytes from N on, or 416 past the end.
Usage: server.py FOLDER PORT"""
import http.server, os, sys


class Handler(http.server.BaseHTTPRequestHandler):
    def do_GET(self):
        path = os.path.join(sys.argv[1], os.path.basename(self.path.split('?')[0]))
        if not os.path.isfile(path):
            return self.send_error(404)
        data = open(path, 'rb').read()
        ranged = self.headers.get('Range', '').startswith('bytes=')
        start = int(self.headers['Range'][6:].split('-')[0]) if ranged else 0
        if start >= len(data) and ranged:
            self.send_response(416)
            self.send_header('Content-Range', f'bytes */{len(data)}')
            self.send_header('Content-Length', '0')
            self.end_headers()
            return
        self.send_response(206 if ranged else 200)
        if ranged:
            self.send_header('Content-Range', f'bytes {start}-{len(data) - 1}/{len(data)}')
        self.send_header('Content-Length', str(len(data) - start))
        self.end_headers()
        try:
            self.wfile.write(data[start:])
        except (BrokenPipeError, ConnectionResetError):
            pass  # Form4 closes the response after reading its length


http.server.ThreadingHTTPServer(('127.0.0.1', int(sys.argv[2])), Handler).serve_forever()
