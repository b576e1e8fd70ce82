#!/usr/bin/env python3
"""Stand-in for the microblog API that TwiPonBox calls; it is not the real service.

Serves on localhost, port from the command line:
  GET  /statuses/home_timeline.json  the posts, newest first, 20 unless ?count=N
  POST /statuses/update.json         status=TEXT; the new post heads the timeline (empty: 403)
  GET  /img/<user id>.png            a blank placeholder PNG (the users' profile_image_url)
It starts from stubs/timeline.json, keeps new posts in memory, and answers 401 to a request
whose OAuth 1.0a HMAC-SHA1 signature does not verify with the keys in 001_TwiPonBox/src/App.config.
Usage: python3 stubs/microblog.py PORT
"""
import base64, hashlib, hmac, json, os, re, struct, sys, threading, time, zlib
import xml.etree.ElementTree as ET
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import parse_qsl, quote, unquote, urlsplit

HERE = os.path.dirname(os.path.abspath(__file__))
CONF = {a.get("key"): a.get("value") for a in
        ET.parse(os.path.join(HERE, "..", "001_TwiPonBox", "src", "App.config")).iter("add")}
with open(os.path.join(HERE, "timeline.json"), encoding="utf-8") as f:
    POSTS = json.load(f)  # oldest first
LOCK = threading.Lock()


def chunk(kind, data):
    return struct.pack(">I", len(data)) + kind + data + struct.pack(">I", zlib.crc32(kind + data))


# 1 x 1, fully transparent
PNG = (b"\x89PNG\r\n\x1a\n" + chunk(b"IHDR", struct.pack(">IIBBBBB", 1, 1, 8, 6, 0, 0, 0))
       + chunk(b"IDAT", zlib.compress(b"\0\0\0\0\0")) + chunk(b"IEND", b""))


def enc(s):
    return quote(s, safe="~")


def signed(method, url, params, header):
    oauth = {k: unquote(v) for k, v in re.findall(r'(oauth_\w+)="([^"]*)"', header or "")}
    sig = oauth.pop("oauth_signature", "")
    pairs = sorted((enc(k), enc(v)) for k, v in list(params) + list(oauth.items()))
    base = "&".join([method, enc(url), enc("&".join(k + "=" + v for k, v in pairs))])
    key = enc(CONF["oauth_consumer_secret"]) + "&" + enc(CONF["oauth_token_secret"])
    want = base64.b64encode(hmac.new(key.encode(), base.encode(), hashlib.sha1).digest()).decode()
    return (oauth.get("oauth_consumer_key") == CONF["oauth_consumer_key"]
            and oauth.get("oauth_token") == CONF["oauth_token"] and hmac.compare_digest(sig, want))


class Handler(BaseHTTPRequestHandler):
    def reply(self, code, body, kind="application/json; charset=utf-8"):
        if not isinstance(body, bytes):
            body = json.dumps(body, ensure_ascii=False).encode("utf-8")
        self.send_response(code)
        self.send_header("Content-Type", kind)
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)

    def status(self, post):
        user = dict(post["user"], profile_image_url="http://%s/img/%s.png" % (self.headers["Host"], post["user"]["id"]))
        return dict(post, user=user)

    def handle_one(self, method):
        url = urlsplit(self.path)
        params = parse_qsl(url.query, keep_blank_values=True)
        if method == "POST":
            length = int(self.headers.get("Content-Length") or 0)
            params += parse_qsl(self.rfile.read(length).decode("utf-8"), keep_blank_values=True)
        if url.path.startswith("/img/"):
            return self.reply(200, PNG, "image/png")
        if not signed(method, "http://%s%s" % (self.headers["Host"], url.path), params, self.headers.get("Authorization")):
            return self.reply(401, {"error": "Could not authenticate you."})
        args = dict(params)
        with LOCK:
            if method == "GET" and url.path == "/statuses/home_timeline.json":
                count = int(args.get("count", 20))
                return self.reply(200, [self.status(p) for p in reversed(POSTS)][:count])
            if method == "POST" and url.path == "/statuses/update.json":
                if not args.get("status", "").strip():
                    return self.reply(403, {"error": "Status is empty."})
                post = {"id": max(p["id"] for p in POSTS) + 1, "text": args["status"],
                        "created_at": time.strftime("%a %b %d %H:%M:%S +0000 %Y", time.gmtime()),
                        "source": "API", "user": POSTS[0]["user"]}
                POSTS.append(post)
                return self.reply(200, self.status(post))
        self.reply(404, {"error": "Not found."})

    def do_GET(self):
        self.handle_one("GET")

    def do_POST(self):
        self.handle_one("POST")


if __name__ == "__main__":
    ThreadingHTTPServer(("localhost", int(sys.argv[1])), Handler).serve_forever()
