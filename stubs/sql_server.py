# Stand-in for SQL Server: speaks enough TDS on 127.0.0.1 for a client to log in; accepts only the user and password it was started with.
import socket, socketserver, struct, sys

PORT, USER, PASSWORD = int(sys.argv[1]), sys.argv[2], sys.argv[3]


def packet(kind, data):
    return struct.pack(">BBHHBB", kind, 1, 8 + len(data), 0, 1, 0) + data


def text(value):  # B_VARCHAR
    return bytes([len(value)]) + value.encode("utf-16-le")


def done(status):
    return b"\xfd" + struct.pack("<HHQ", status, 0, 0)


def login_fields(data):
    """User and password of a LOGIN7 message; the protocol sends the password with each byte's nibbles swapped and XORed with 0xA5."""
    def field(at):
        offset, length = struct.unpack_from("<HH", data, at)
        return data[offset:offset + 2 * length]
    password = bytes((((b ^ 0xA5) << 4) & 0xF0) | ((b ^ 0xA5) >> 4) for b in field(44))
    return field(40).decode("utf-16-le"), password.decode("utf-16-le")


class Session(socketserver.BaseRequestHandler):
    def receive(self):
        head = self.request.recv(8, socket.MSG_WAITALL)
        if len(head) < 8:
            return None, None
        kind, _, length = struct.unpack(">BBH", head[:4])
        return kind, self.request.recv(length - 8, socket.MSG_WAITALL)

    def handle(self):
        while True:
            kind, data = self.receive()
            if kind is None:
                return
            if kind == 0x12:  # PRELOGIN: version, no encryption
                self.request.sendall(packet(4, b"\x00\x00\x0b\x00\x06\x01\x00\x11\x00\x01\xff" + b"\x0a\x00\x00\x00\x00\x00" + b"\x02"))
            elif kind == 0x10:  # LOGIN7
                if login_fields(data) == (USER, PASSWORD):
                    ack = b"\x01" + b"\x74\x00\x00\x04" + text("Stand-in") + b"\x0a\x00\x00\x00"
                    self.request.sendall(packet(4, b"\xad" + struct.pack("<H", len(ack)) + ack + done(0)))
                else:
                    message = "Login failed for user."
                    error = struct.pack("<IBBH", 18456, 1, 14, len(message)) + message.encode("utf-16-le") + text("stand-in") + text("") + struct.pack("<I", 1)
                    self.request.sendall(packet(4, b"\xaa" + struct.pack("<H", len(error)) + error + done(2)))
                    return
            else:  # batches, calls and attention only get their DONE
                self.request.sendall(packet(4, done(0)))


socketserver.ThreadingTCPServer.allow_reuse_address = True
socketserver.ThreadingTCPServer(("127.0.0.1", PORT), Session).serve_forever()
