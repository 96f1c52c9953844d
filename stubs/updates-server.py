#!/usr/bin/env python3
# Stand-in for MiteVia's update server http://updates.example/, which can't be had: python3's http.server
# serving the files of one folder on 127.0.0.1. It answers proxy-style requests too
# (GET http://updates.example/proyectosupdate/Odonges.exe gives FOLDER/proyectosupdate/Odonges.exe),
# so a program run with http_proxy=http://127.0.0.1:PORT reaches it under the URL written in its code.
# Usage: updates-server.py FOLDER PORT
import functools, http.server, sys, urllib.parse


class Handler(http.server.SimpleHTTPRequestHandler):
    def translate_path(self, path):
        return super().translate_path(urllib.parse.urlsplit(path).path)


folder, port = sys.argv[1], int(sys.argv[2])
http.server.ThreadingHTTPServer(("127.0.0.1", port), functools.partial(Handler, directory=folder)).serve_forever()
