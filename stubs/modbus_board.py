#!/usr/bin/env python3
"""Stand-in for a generator-controller board that HisView talks to over Modbus TCP or Modbus RTU.

This is not the board's firmware: it is a small Modbus slave written from what HisView sends and
parses (LibModbusTCP.vb, frmMain.8/9/10/11/12.vb). It holds the board's registers and history
records, read from a board data file beside it (DST4601.json plays a DST4601), and does the board's
record selection: the value written to the selector register (holding 19) chooses the record that
the next read of the events or analog area returns (events and fast analogs index i, slow 1000+i,
on-event 2000+i; index N the newest, 1 the oldest).

A board whose archives HisView reads through configurableBoard.ini (MC400.json plays an MC400) has
a "configurable" section instead: a 0x17 request writes a selector register and reads the area
after it. Writing an archive's select value + 1 to the configuration selector gives that archive's
configuration (record count, max records, record size in bytes, pretrigger flags, field count, field
codes); writing select + i to the record selector gives record i, packed by the field sizes (big
endian, high word first); writing an alarm index to the alarm selector gives that alarm's text.

    python3 stubs/modbus_board.py --port 15020 [--board stubs/DST4601.json]
    python3 stubs/modbus_board.py --rtu /tmp/ttyB [--address 1]    (one end of a socat pty pair)

Register addresses here and in the data file are the program's 1-based numbers; the wire carries
n-1. Board (the registers and the function codes) is kept apart from the TCP framing (serve_tcp)
and the RTU framing (serve_rtu).
"""
import argparse
import datetime
import json
import os
import select
import socketserver
import struct
import threading
import time
import tty

ILLEGAL_FUNCTION, ILLEGAL_ADDRESS, ILLEGAL_VALUE, BUSY = 1, 2, 3, 6


class ModbusException(Exception):
    def __init__(self, code):
        super().__init__(code)
        self.code = code


def timestamp(text):
    """The board's 32-bit time: years from 2000 in bits 26-31, month 22-25, day 17-21, hour 12-16,
    minutes 6-11, seconds 0-5."""
    d = datetime.datetime.strptime(text, "%Y-%m-%d %H:%M:%S")
    return (d.year - 2000) << 26 | d.month << 22 | d.day << 17 | d.hour << 12 | d.minute << 6 | d.second


def text_words(text, count):
    """Two characters a register, the first in the low byte."""
    b = text.encode("latin-1")[:2 * count].ljust(2 * count, b"\0")
    return [b[2 * i] | b[2 * i + 1] << 8 for i in range(count)]


class Board:
    def __init__(self, data, busy=0):
        self.device_id = [s.encode("latin-1") for s in data["device_id"]]
        self.slave_id = bytes(data["slave_id"])
        self.tables = {"holding": {}, "input": {}}
        for table, regs in data.get("registers", {}).items():
            for addr, value in regs.items():
                self.tables[table][int(addr)] = value
        serial = data["serial"]
        for i in range(3):  # the last four hex digits in the first register
            self.tables["input"][serial["at"] + i] = int(serial["hex"][8 - 4 * i:12 - 4 * i], 16)
        plant = data["plant_name"]
        for i, w in enumerate(text_words(plant["text"], plant["registers"])):
            self.tables["holding"][plant["at"] + i] = w
        self.selector = data.get("selector")
        if self.selector is not None:
            self.tables["holding"].setdefault(self.selector, 0)
        self.archives = {name: [[timestamp(r["time"]) & 0xFFFF, timestamp(r["time"]) >> 16] + r["words"]
                                for r in data[name]] for name in ("events", "fast", "slow", "on_event") if name in data}
        self.counts_at = data.get("counts_at")  # input registers: fast, slow, on-event, events
        self.areas = data.get("areas", {})  # events / analogs: table, first register, registers
        self.alarm_at = data.get("alarm_area")  # index, type, code, 20 registers of text
        self.alarms = data.get("alarms", [])
        conf = data.get("configurable", {})
        self.conf_archives = sorted(conf.get("archives", []), key=lambda a: -a["select"])
        self.alarm_texts = conf.get("alarm_texts", {})
        self.selected_areas = []  # selector register, first register read, words for the selected value
        for name, words in (("conf", self.archive_configuration), ("record", self.archive_record),
                            ("alarm", self.alarm_text)):
            if name in conf:
                self.tables["holding"].setdefault(conf[name]["select"], 0)
                self.selected_areas.append((conf[name]["select"], conf[name]["first"], words))
        self.alarm_index = 0
        self.record_select = conf.get("record", {}).get("select")
        self.busy = busy  # record reads still to answer busy
        self.lock = threading.Lock()

    def selected_record(self, area):
        sel = self.tables["holding"][self.selector]
        if area == "events":
            records, i = self.archives["events"], sel
        else:
            records, i = self.archives[("fast", "slow", "on_event")[min(sel // 1000, 2)]], sel % 1000
        if not 1 <= i <= len(records):
            raise ModbusException(ILLEGAL_VALUE)
        return records[i - 1]

    def archive_configuration(self, value):
        for a in self.conf_archives:
            if a["select"] + 1 == value:
                return [value, len(a["records"]), a["max_records"], sum(size for _, size in a["fields"]),
                        a["pretrigger_flags"], 0, 0, 0, 0, 0, len(a["fields"])] + [code for code, _ in a["fields"]]
        raise ModbusException(ILLEGAL_VALUE)

    def archive_record(self, value):
        for a in self.conf_archives:  # the highest select value below the one written
            if value > a["select"]:
                i = value - a["select"]
                if not 1 <= i <= len(a["records"]):
                    raise ModbusException(ILLEGAL_VALUE)
                data = b"".join((timestamp(v) if isinstance(v, str) else v % (1 << 8 * size)).to_bytes(size, "big")
                                for (_, size), v in zip(a["fields"], a["records"][i - 1]))
                return list(struct.unpack(">%dH" % (len(data) // 2), data))
        raise ModbusException(ILLEGAL_VALUE)

    def alarm_text(self, value):
        return text_words(self.alarm_texts.get(str(value), ""), 20)

    def read_register(self, table, addr):
        for select, first, words_of in self.selected_areas:
            if table == "holding" and first <= addr < first + 125:
                words = words_of(self.tables["holding"][select])
                return words[addr - first] if addr - first < len(words) else 0
        for name, area in self.areas.items():
            if area["table"] == table and area["first"] <= addr < area["first"] + area["registers"]:
                words = self.selected_record(name)
                k = addr - area["first"]
                return words[k] if k < len(words) else 0
        if table == "input" and self.counts_at is not None and self.counts_at <= addr < self.counts_at + 4:
            return len(self.archives[("fast", "slow", "on_event", "events")[addr - self.counts_at]])
        if table == "holding" and self.alarm_at is not None and self.alarm_at <= addr < self.alarm_at + 23:
            alarm = self.alarms[self.alarm_index] if self.alarm_index < len(self.alarms) else None
            if alarm is None:
                raise ModbusException(ILLEGAL_VALUE)
            k = addr - self.alarm_at
            return [self.alarm_index, alarm["type"], alarm["code"]][k] if k < 3 else text_words(alarm["text"], 20)[k - 3]
        if addr not in self.tables[table]:
            raise ModbusException(ILLEGAL_ADDRESS)
        return self.tables[table][addr]

    def read(self, table, addr, count):
        return [self.read_register(table, a) for a in range(addr, addr + count)]

    def write(self, addr, values):
        for a, v in zip(range(addr, addr + len(values)), values):
            if a == self.alarm_at:
                self.alarm_index = v
            elif self.alarm_at is not None and a == self.alarm_at + 2:  # an alarm code: the first alarm with that code
                codes = [al["code"] for al in self.alarms]
                self.alarm_index = codes.index(v) if v in codes else len(codes)
            elif a in self.tables["holding"]:
                self.tables["holding"][a] = v
            else:
                raise ModbusException(ILLEGAL_ADDRESS)

    def handle(self, pdu):
        """One request PDU (function code and data) in, the reply PDU out."""
        fn = pdu[0]
        try:
            with self.lock:
                return bytes([fn]) + self.function(fn, pdu[1:])
        except (ModbusException, struct.error, IndexError) as e:
            return bytes([fn | 0x80, e.code if isinstance(e, ModbusException) else ILLEGAL_VALUE])

    def function(self, fn, d):
        if fn in (0x03, 0x04):
            addr, count = struct.unpack(">HH", d[:4])
            words = self.read("holding" if fn == 0x03 else "input", addr + 1, count)
            return struct.pack(">B%dH" % count, 2 * count, *words)
        if fn == 0x06:
            addr, value = struct.unpack(">HH", d[:4])
            self.write(addr + 1, [value])
            return d[:4]
        if fn == 0x10:
            addr, count = struct.unpack(">HH", d[:4])
            self.write(addr + 1, list(struct.unpack(">%dH" % count, d[5:5 + 2 * count])))
            return d[:4]
        if fn == 0x17:  # the write is done before the read
            raddr, rcount, waddr, wcount = struct.unpack(">HHHH", d[:8])
            if waddr + 1 == self.record_select and self.busy > 0:
                self.busy -= 1
                raise ModbusException(BUSY)
            self.write(waddr + 1, list(struct.unpack(">%dH" % wcount, d[9:9 + 2 * wcount])))
            words = self.read("holding", raddr + 1, rcount)
            return struct.pack(">B%dH" % rcount, 2 * rcount, *words)
        if fn == 0x11:
            return bytes([len(self.slave_id)]) + self.slave_id
        if fn == 0x2B and d[0] == 0x0E:  # read device identification, objects from d[2] on
            code, first = d[1], d[2]
            if not 1 <= code <= 4 or first >= len(self.device_id):
                raise ModbusException(ILLEGAL_ADDRESS)
            ids = [first] if code == 4 else range(first, len(self.device_id))
            objs = b"".join(bytes([i, len(self.device_id[i])]) + self.device_id[i] for i in ids)
            return bytes([0x0E, code, 0x01, 0, 0, len(ids)]) + objs
        raise ModbusException(ILLEGAL_FUNCTION)


def serve_tcp(board, port, split):
    """Modbus TCP on 127.0.0.1: each reply echoes the transaction id and goes out in one send, or
    with split in two, its first 9 bytes and 50 ms later the rest, as a slow link delivers it."""

    class Handler(socketserver.BaseRequestHandler):
        def handle(self):
            sock = self.request
            while True:
                head = sock.recv(7, 0x100)  # MSG_WAITALL
                if len(head) < 7:
                    return
                tid, _, length, unit = struct.unpack(">HHHB", head)
                pdu = sock.recv(length - 1, 0x100)
                reply = board.handle(pdu)
                frame = struct.pack(">HHHB", tid, 0, len(reply) + 1, unit) + reply
                if split:
                    sock.sendall(frame[:9])
                    time.sleep(0.05)
                    frame = frame[9:]
                sock.sendall(frame)

    class Server(socketserver.ThreadingTCPServer):
        allow_reuse_address = True
        daemon_threads = True

    with Server(("127.0.0.1", port), Handler) as server:
        print("board stand-in on 127.0.0.1:%d" % port, flush=True)
        server.serve_forever()


def crc16(data):
    """Modbus RTU CRC-16: start 0xFFFF, reflected polynomial 0xA001."""
    crc = 0xFFFF
    for b in data:
        crc ^= b
        for _ in range(8):
            crc = crc >> 1 ^ 0xA001 if crc & 1 else crc >> 1
    return crc


def serve_rtu(board, device, address):
    """Modbus RTU on a serial device (here a pty): a frame is address, PDU and CRC (low byte first).
    A frame is complete once its CRC checks; a pause of 50 ms drops a partial one. Frames for
    another address get no answer, as on a real bus."""
    fd = os.open(device, os.O_RDWR | os.O_NOCTTY)
    tty.setraw(fd)
    print("board stand-in on %s, address %d" % (device, address), flush=True)
    buf = b""
    while True:
        if not select.select([fd], [], [], 0.05)[0]:
            buf = b""
            continue
        buf += os.read(fd, 512)
        if len(buf) < 4 or crc16(buf[:-2]) != buf[-2] | buf[-1] << 8:
            continue
        frame, buf = buf, b""
        if frame[0] != address:
            continue
        reply = bytes([address]) + board.handle(frame[1:-2])
        os.write(fd, reply + struct.pack("<H", crc16(reply)))


def main():
    here = os.path.dirname(os.path.abspath(__file__))
    p = argparse.ArgumentParser(description="Modbus TCP / RTU stand-in for a generator-controller board")
    p.add_argument("--port", type=int, default=15020, help="TCP port, at most 32767 (default 15020)")
    p.add_argument("--rtu", metavar="DEVICE", help="serve Modbus RTU on this serial device (a pty) instead of TCP")
    p.add_argument("--address", type=int, default=1, help="Modbus RTU slave address (default 1)")
    p.add_argument("--split", action="store_true", help="send each TCP reply in two pieces")
    p.add_argument("--busy", type=int, default=0, help="answer the first N configurable record reads busy")
    p.add_argument("--board", default=os.path.join(here, "DST4601.json"), help="board data file")
    args = p.parse_args()
    with open(args.board, encoding="utf-8") as f:
        board = Board(json.load(f), args.busy)
    if args.rtu:
        serve_rtu(board, args.rtu, args.address)
    else:
        serve_tcp(board, args.port, args.split)


if __name__ == "__main__":
    main()
