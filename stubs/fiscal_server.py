#!/usr/bin/env python3
"""Stand-in for the tax service's fiscal server, which can't be had here.

A small working replacement, standard library only: python3 stubs/fiscal_server.py PORT REGISTERS.json
listens on 127.0.0.1:PORT and answers the WebCheck library's client. Each request is an HTTP POST
of one JSON object {"Command": ..., "FN": ..., ...}; each answer is a JSON object, with "Error"
when the server refuses. It keeps every register of REGISTERS.json in memory (FN -> TIN, business
unit name and address, shift open or not, cash balance). Every accepted document gets the next
fiscal number and is printed as one line on standard output.
"""
import json
import sys
import threading
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer

lock = threading.Lock()
registers = {}
last_number = [0]


def document(fn, kind, amount=None):
    """Gives the next fiscal number to an accepted document and prints it."""
    last_number[0] += 1
    line = "%s FN=%s fiscal=%d" % (kind, fn, last_number[0])
    print(line + ("" if amount is None else " amount=%.2f" % amount), flush=True)
    return last_number[0]


def answer(req):
    fn = str(req.get("FN", ""))
    reg = registers.get(fn)
    if reg is None:
        return {"Error": "unknown FN " + fn}
    if req.get("TIN") and str(req["TIN"]) != reg["TIN"]:
        return {"Error": "FN %s is not registered to TIN %s" % (fn, req["TIN"])}
    command = req.get("Command")
    if command == "State":
        return dict(reg, FN=fn)
    if command == "OfflineNumbers":
        count = int(req.get("Count", 0))
        if count < 1:
            return {"Error": "count must be above zero"}
        return {"Numbers": [document(fn, "OfflineNumber") for _ in range(count)]}
    if not reg["ShiftOpen"]:
        return {"Error": "the shift of FN %s is closed" % fn}
    if command == "ServiceOutput":
        amount = round(float(req.get("Amount", 0)), 2)
        if amount <= 0 or amount > reg["Cash"]:
            return {"Error": "the withdrawal %.2f is above the balance %.2f" % (amount, reg["Cash"])}
        reg["Cash"] = round(reg["Cash"] - amount, 2)
        return {"FiscalNumber": document(fn, "ServiceOutput", amount), "Cash": reg["Cash"]}
    if command == "ZReport":
        reg["ShiftOpen"] = False
        return {"FiscalNumber": document(fn, "ZReport")}
    return {"Error": "unknown command %s" % command}


class Handler(BaseHTTPRequestHandler):
    def do_POST(self):
        try:
            req = json.loads(self.rfile.read(int(self.headers.get("Content-Length", 0))) or b"{}")
            with lock:
                body = answer(req)
        except (ValueError, TypeError) as e:
            body = {"Error": "bad request: %s" % e}
        data = json.dumps(body, ensure_ascii=False).encode("utf-8")
        self.send_response(200)
        self.send_header("Content-Type", "application/json; charset=utf-8")
        self.send_header("Content-Length", str(len(data)))
        self.end_headers()
        self.wfile.write(data)

    def log_message(self, *args):
        pass


def main():
    port, path = int(sys.argv[1]), sys.argv[2]
    with open(path, encoding="utf-8") as f:
        for fn, reg in json.load(f).items():
            registers[fn] = {"TIN": str(reg["TIN"]), "Name": reg.get("Name", ""),
                             "Address": reg.get("Address", ""), "ShiftOpen": bool(reg.get("ShiftOpen")),
                             "Cash": float(reg.get("Cash", 0))}
    server = ThreadingHTTPServer(("127.0.0.1", port), Handler)
    print("fiscal server stand-in on 127.0.0.1:%d with %d registers" % (port, len(registers)), flush=True)
    server.serve_forever()


if __name__ == "__main__":
    main()
