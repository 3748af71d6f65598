#!/usr/bin/env python3
"""Stand-in for the mod's update servers (www.belnoria.example, updates.example and the mirror
hosts that the download list names). It serves the files of one folder by the URL's path on
127.0.0.1. The programs reach it as their HTTP proxy (http_proxy), so a request line carries the
whole URL and the host in it is not looked at.

Usage: update_server.py FOLDER [PORT]   (PORT defaults to 8642)
"""
import functools
import http.server
import sys
import urllib.parse


class Handler(http.server.SimpleHTTPRequestHandler):
    def translate_path(self, path):
        return super().translate_path(urllib.parse.urlsplit(path).path)


folder, port = sys.argv[1], int(sys.argv[2]) if len(sys.argv) > 2 else 8642
http.server.ThreadingHTTPServer(("127.0.0.1", port), functools.partial(Handler, directory=folder)).serve_forever()
