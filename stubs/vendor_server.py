"""Stand-in for the vendor's web server (www.vendor.example/phpfiles/...) that FotoVerwalter asks
when it is online. Only the endpoints the program calls:
  get_fotoverwalter_version.php        -> the version of the offered update (file <dir>/version)
  switch.php?ind=11&table=ftp_cynetor|ftp_caudex -> "user|password" of the SFTP stand-in (file <dir>/account)
  switch_FotoVerwalter.php?ind=1&...   -> stores the registration as a row in <dir>/registrierungen.txt
                                          and answers that row
Usage: python3 vendor_server.py <dir>   (HTTPS on 127.0.0.1:443 with <dir>/web.crt and web.key; started by vendor.sh)
"""
import ssl
import sys
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from pathlib import Path
from urllib.parse import parse_qs, urlsplit

DIR = Path(sys.argv[1])
ACCOUNT_TABLES = ("ftp_cynetor", "ftp_caudex")


class Handler(BaseHTTPRequestHandler):
    def do_GET(self):
        url = urlsplit(self.path)
        q = {k: v[0] for k, v in parse_qs(url.query, keep_blank_values=True).items()}
        page = url.path.rsplit("/", 1)[-1]
        answer = None
        if page == "get_fotoverwalter_version.php":
            answer = read("version")
        elif page == "switch.php" and q.get("ind") == "11" and q.get("table") in ACCOUNT_TABLES:
            answer = read("account")
        elif page == "switch_FotoVerwalter.php" and q.get("ind") == "1" and q.get("table"):
            fields = [q.get("field%d" % i) for i in range(1, 6)]
            row = [q["table"]] + ["%s=%s" % (f, q.get("fieldValue%d" % i, ""))
                                  for i, f in enumerate(fields, 1) if f]
            answer = "\t".join(row)
            with open(DIR / "registrierungen.txt", "a", encoding="utf-8") as f:
                f.write(answer + "\n")
        if answer is None:
            self.send_error(404)
            return
        body = answer.encode("utf-8")
        self.send_response(200)
        self.send_header("Content-Type", "text/plain; charset=utf-8")
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)


def read(name):
    try:
        return (DIR / name).read_text(encoding="utf-8").strip()
    except OSError:
        return None


if __name__ == "__main__":
    server = ThreadingHTTPServer(("127.0.0.1", 443), Handler)
    tls = ssl.SSLContext(ssl.PROTOCOL_TLS_SERVER)
    tls.load_cert_chain(DIR / "web.crt", DIR / "web.key")
    server.socket = tls.wrap_socket(server.socket, server_side=True)
    server.serve_forever()
