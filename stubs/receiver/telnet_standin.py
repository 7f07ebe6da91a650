#!/usr/bin/python3
"""Stand-in for the receiver's telnet service (a device that cannot be had here), on loopback.

It sends option negotiation (IAC DO ECHO, DO NAWS, WILL ECHO, WILL SGA) that the client must
answer, asks "login: " and "Password: ", answers with the shell prompt "# ", and appends every
command line received after login to a log file. Negotiation answers are printed on stdout.
Usage: telnet_standin.py LOGFILE [PORT=2323] [USER=root] [PASSWORD=root]
"""
import socketserver
import sys

IAC, DONT, DO, WONT, WILL, SB, SE = 255, 254, 253, 252, 251, 250, 240
ECHO, SGA, NAWS = 1, 3, 31
NAMES = {DONT: "DONT", DO: "DO", WONT: "WONT", WILL: "WILL"}
LOG = sys.argv[1] if len(sys.argv) > 1 else "telnet.log"
PORT = int(sys.argv[2]) if len(sys.argv) > 2 else 2323
USER = sys.argv[3] if len(sys.argv) > 3 else "root"
PASSWORD = sys.argv[4] if len(sys.argv) > 4 else "root"


class Session(socketserver.BaseRequestHandler):
    def setup(self):
        self.pending = bytearray()

    def send(self, data):
        self.request.sendall(data.encode() if isinstance(data, str) else data)

    def negotiation(self, verb, option):
        print("client %s %d" % (NAMES[verb], option), flush=True)
        if verb == DO and option not in (ECHO, SGA):
            self.send(bytes([IAC, WONT, option]))
        elif verb == WILL and option != NAWS:
            self.send(bytes([IAC, DONT, option]))

    def readline(self):
        """One input line without telnet commands; None when the client has gone."""
        line = bytearray()
        while True:
            if not self.pending:
                data = self.request.recv(4096)
                if not data:
                    return None
                self.pending += data
            b = self.pending.pop(0)
            if b == IAC:
                while len(self.pending) < 2:
                    data = self.request.recv(4096)
                    if not data:
                        return None
                    self.pending += data
                verb = self.pending.pop(0)
                if verb in NAMES:
                    self.negotiation(verb, self.pending.pop(0))
                elif verb == SB:
                    while not (len(self.pending) >= 2 and self.pending[0] == IAC and self.pending[1] == SE):
                        if not self.pending:
                            data = self.request.recv(4096)
                            if not data:
                                return None
                            self.pending += data
                        else:
                            self.pending.pop(0)
                    del self.pending[:2]
                elif verb == IAC:
                    line.append(IAC)
            elif b in (10, 13):
                if b == 13 and self.pending[:1] in (b"\n", b"\0"):
                    self.pending.pop(0)
                return line.decode("latin-1")
            elif b != 0:
                line.append(b)

    def handle(self):
        try:
            self.session()
        except (ConnectionError, OSError):
            pass

    def session(self):
        self.send(bytes([IAC, DO, ECHO, IAC, DO, NAWS, IAC, WILL, ECHO, IAC, WILL, SGA]))
        while True:
            self.send("login: ")
            user = self.readline()
            if user is None:
                return
            self.send(user + "\r\nPassword: ")
            password = self.readline()
            if password is None:
                return
            if user == USER and password == PASSWORD:
                break
            self.send("\r\nLogin incorrect\r\n")
        self.send("\r\n# ")
        while True:
            command = self.readline()
            if command is None:
                return
            if command.strip():
                with open(LOG, "a") as log:
                    log.write(command + "\n")
            if command.strip() in ("exit", "logout"):
                return
            self.send(command + "\r\n# ")


class Server(socketserver.ThreadingTCPServer):
    allow_reuse_address = True
    daemon_threads = True


if __name__ == "__main__":
    with Server(("127.0.0.1", PORT), Session) as server:
        print("telnet stand-in on 127.0.0.1:%d, log %s" % (PORT, LOG), flush=True)
        server.serve_forever()
