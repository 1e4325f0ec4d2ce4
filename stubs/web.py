#!/usr/bin/env python3
"""Stand-in for the maker's web servers: serves the files of stubs/web by file name,
whatever path the program asks for (the update lists Vagg.txt and V.txt, the downloads).
Usage: web.py PORT"""
import functools, http.server, os, sys, urllib.parse

FOLDER = os.path.join(os.path.dirname(os.path.abspath(__file__)), "web")


class Handler(http.server.SimpleHTTPRequestHandler):
    def translate_path(self, path):
        name = os.path.basename(urllib.parse.unquote(urllib.parse.urlsplit(path).path))
        return os.path.join(FOLDER, name)


http.server.ThreadingHTTPServer(("", int(sys.argv[1])), functools.partial(Handler, directory=FOLDER)).serve_forever()
