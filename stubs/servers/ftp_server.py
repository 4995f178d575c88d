#!/usr/bin/python3
"""Stand-in for the maker's firmware FTP server (Check for New Firmware): an anonymous, read-only
FTP server on this machine (Debian's python3-pyftpdlib) that lists directories in the IIS/DOS
format the program parses, and serves /Software/DALROTO/DSP_Firmware/*.bin and
/Software/DALROTO/MicroC_Firmware/*.hex. Missing firmware files are generated at start: DSP images
laid out as the device's TFTP parts, and Intel HEX microcontroller images.

Run: /usr/bin/python3 ftp_server.py [--root DIR] [--port 21] [--host 127.0.0.1]
"""
import argparse
import os
import time

from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.filesystems import AbstractedFS
from pyftpdlib.handlers import FTPHandler
from pyftpdlib.servers import FTPServer

# DSP images "RH<rate digit><model>v<version> DALROTO.bin" (the model without dashes, as Update DSP Firmware
# looks for an amplifier's model in the name) and microcontroller images "<model>v<version>.hex", for the
# models of the simulator's default devices.
DSP_IMAGES = [("4", "PF1-200R", "v1.62"), ("4", "PM2R", "v2.12"), ("9", "PN1R", "v1.62"),
              ("4", "Iconyx", "v2.62"), ("4", "ICLive", "v4.12")]
MICRO_IMAGES = [("PF1200R", "v1.42"), ("PM2R", "v1.42"), ("PN1R", "v1.42"),
                ("ICR", "v6.22"), ("ICLiveR", "v6.22")]
# Offsets of the image parts s01, s02, s03 and of the written banks (s12, s13, s16, s17).
PARTS = [(0x0, 0x4000), (0x4000, 0x2000), (0x6000, 0x2000),
         (0x80000, 0x20000), (0xA0000, 0x20000), (0xC0000, 0x20000), (0xE0000, 0x20000)]


class DosFS(AbstractedFS):
    """Lists entries as "MM-DD-YY  HH:MMAM  <DIR> name" or "MM-DD-YY  HH:MMAM  size name"."""

    def format_list(self, basedir, listing, ignore_err=True):
        for name in listing:
            try:
                st = self.stat(os.path.join(basedir, name))
            except OSError:
                if ignore_err:
                    continue
                raise
            stamp = time.strftime("%m-%d-%y  %I:%M%p", time.localtime(st.st_mtime))
            size = "<DIR>" if self.isdir(os.path.join(basedir, name)) else str(st.st_size)
            yield ("%s %14s %s\r\n" % (stamp, size, name)).encode("utf8")


def make_firmware(root):
    dsp = os.path.join(root, "Software", "DALROTO", "DSP_Firmware")
    micro = os.path.join(root, "Software", "DALROTO", "MicroC_Firmware")
    os.makedirs(dsp, exist_ok=True)
    os.makedirs(micro, exist_ok=True)
    for rate, model, version in DSP_IMAGES:
        path = os.path.join(dsp, "RH%s%s%s DALROTO.bin" % (rate, model.replace("-", ""), version))
        if os.path.exists(path):
            continue
        text = ("RH DALROTO %skHz %s %s firmware image\0" % ("48" if rate == "4" else "96", model, version)).encode()
        image = bytearray(b"\xff" * 0x100000)
        for offset, length in PARTS:
            image[offset:offset + length] = (text * (length // len(text) + 1))[:length]
        with open(path, "wb") as f:
            f.write(image)
    for model, version in MICRO_IMAGES:
        path = os.path.join(micro, "%s%s.hex" % (model, version))
        if os.path.exists(path):
            continue
        data = ("%s %s microcontroller application " % (model, version)).encode() * 20
        lines = []
        for n in range(32):
            address = 0x2000 + 16 * n
            record = bytes([16, address >> 8, address & 0xFF, 0]) + data[16 * n:16 * n + 16]
            lines.append(":" + record.hex().upper() + "%02X" % (-sum(record) & 0xFF))
        lines.append(":00000001FF")
        with open(path, "w") as f:
            f.write("\r\n".join(lines) + "\r\n")


def main():
    parser = argparse.ArgumentParser()
    parser.add_argument("--root", default="/tmp/dalroto-ftp")
    parser.add_argument("--host", default="127.0.0.1")
    parser.add_argument("--port", type=int, default=21)
    args = parser.parse_args()
    make_firmware(args.root)
    authorizer = DummyAuthorizer()
    authorizer.add_anonymous(args.root, perm="elr")
    handler = FTPHandler
    handler.authorizer = authorizer
    handler.abstracted_fs = DosFS
    FTPServer((args.host, args.port), handler).serve_forever()


if __name__ == "__main__":
    main()
