"""Stand-in for the IP-lookup web page that GetExternalIP reads (Settings key IpLookupUrl).
Answers every GET on 127.0.0.1 with a page that holds "Your IP address is:" and then a tag
whose inner text is the address of the client that asked, taken from the connection.
Usage: python3 iplookup.py [PORT]   (default 8089)"""
import sys
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer


class Handler(BaseHTTPRequestHandler):
    def do_GET(self):
        page = ("<html><body><p>Your IP address is: <strong>%s</strong></p></body></html>"
                % self.client_address[0]).encode()
        self.send_response(200)
        self.send_header("Content-Type", "text/html")
        self.send_header("Content-Length", str(len(page)))
        self.end_headers()
        self.wfile.write(page)


if __name__ == "__main__":
    port = int(sys.argv[1]) if len(sys.argv) > 1 else 8089
    print("IP-lookup stand-in on http://127.0.0.1:%d/" % port, flush=True)
    ThreadingHTTPServer(("127.0.0.1", port), Handler).serve_forever()
