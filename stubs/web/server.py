#!/usr/bin/python3
"""Stand-in for the program's web servers (the update server http://updates.example/update_prod/
and the channel service http://channels.example/channel/), which cannot be had here.

The program reaches it as its HTTP proxy (registry Proxy="True", urlProxy=127.0.0.1, portProxy),
so requests arrive with absolute URLs; the URL's path, whatever the host, is served from FOLDER:
FOLDER/update_prod/update.dat, readme.txt, update.zip and FOLDER/channel/backupdatiSat_NEW<pos>.xml.
Usage: server.py FOLDER [PORT=8080]
"""
import functools
import http.server
import sys
import urllib.parse


class Handler(http.server.SimpleHTTPRequestHandler):
    def translate_path(self, path):
        return super().translate_path(urllib.parse.urlsplit(path).path or "/")


if __name__ == "__main__":
    folder = sys.argv[1]
    port = int(sys.argv[2]) if len(sys.argv) > 2 else 8080
    handler = functools.partial(Handler, directory=folder)
    with http.server.ThreadingHTTPServer(("127.0.0.1", port), handler) as server:
        print("web stand-in on 127.0.0.1:%d serving %s" % (port, folder), flush=True)
        server.serve_forever()
