#!/usr/bin/env python3
"""Writes Datafiles/VORData.bin and Datafiles/NDBData.bin in the record layout that
WorldData.Station.Populate_VOR_Data / Populate_NDB_Data read:
  byte identLength, identLength single-byte ident chars, byte typeLength (skipped by the reader),
  name and type as .NET BinaryWriter strings (7-bit encoded length + UTF-8),
  then lat, lon, elev (ft), freq as little-endian Singles (VOR MHz, NDB kHz).
A few real navaids in the US north-east; positions rounded, good to about a kilometre."""
import struct, os

VORS = [  # ident, name, type, lat, lon, elev ft, MHz
    ("BOS", "BOSTON", "VOR-DME", 42.3574, -70.9896, 20, 112.70),
    ("LWM", "LAWRENCE", "VOR-DME", 42.6540, -71.1230, 90, 112.50),
    ("PVD", "PROVIDENCE", "VORTAC", 41.7242, -71.4297, 50, 115.60),
    ("PUT", "PUTNAM", "VOR-DME", 41.9563, -71.8445, 640, 117.40),
    ("GDM", "GARDNER", "VOR-DME", 42.5455, -72.0580, 1150, 110.60),
    ("CON", "CONCORD", "VOR-DME", 43.2197, -71.5755, 710, 112.90),
    ("MHT", "MANCHESTER", "VOR-DME", 42.8683, -71.3698, 260, 114.40),
    ("ENE", "KENNEBUNK", "VORTAC", 43.4256, -70.6135, 180, 117.10),
    ("BTV", "BURLINGTON", "VORTAC", 44.3969, -73.1822, 1330, 117.50),
    ("ALB", "ALBANY", "VORTAC", 42.7473, -73.8031, 290, 115.30),
    ("CAM", "CAMBRIDGE", "VOR-DME", 42.9944, -73.3448, 1470, 115.00),
    ("BDL", "BRADLEY", "VORTAC", 41.9410, -72.6886, 170, 109.00),
    ("BAF", "BARNES", "VORTAC", 42.1619, -72.7162, 270, 113.00),
    ("MAD", "MADISON", "VORTAC", 41.3136, -72.6920, 60, 110.40),
    ("ORW", "NORWICH", "VOR-DME", 41.5565, -71.9992, 350, 110.00),
    ("SEY", "SANDY POINT", "VOR-DME", 41.1670, -71.5764, 20, 117.80),
    ("MVY", "MARTHAS VINEYARD", "VOR-DME", 41.3960, -70.6119, 70, 114.50),
    ("ACK", "NANTUCKET", "VOR-DME", 41.2817, -70.0268, 40, 116.20),
    ("CMK", "CARMEL", "VORTAC", 41.2802, -73.5817, 680, 116.60),
    ("JFK", "KENNEDY", "VOR-DME", 40.6329, -73.7714, 10, 115.90),
    ("LGA", "LA GUARDIA", "VOR-DME", 40.7838, -73.8684, 10, 113.10),
    ("DPK", "DEER PARK", "VOR-DME", 40.7920, -73.3034, 80, 117.70),
    ("CCC", "CALVERTON", "VOR-DME", 40.9295, -72.7989, 70, 117.20),
    ("HTO", "HAMPTON", "VORTAC", 40.9190, -72.3167, 60, 113.60),
    ("SAX", "SPARTA", "VORTAC", 41.0676, -74.5382, 1500, 115.70),
    ("COL", "COLTS NECK", "VOR-DME", 40.3113, -74.1597, 120, 115.40),
    ("ETX", "EAST TEXAS", "VOR-DME", 40.5812, -75.6823, 600, 110.20),
]
NDBS = [  # ident, name, type, lat, lon, elev ft, kHz
    ("AFN", "JAFFREY", "NDB", 42.8053, -72.0030, 1040, 216.0),
    ("FIT", "FITCHBURG", "NDB", 42.5540, -71.7590, 350, 365.0),
    ("PVC", "PROVINCETOWN", "NDB", 42.0719, -70.2214, 10, 385.0),
    ("ORE", "ORANGE", "NDB", 42.5700, -72.2880, 550, 356.0),
    ("BVY", "BEVERLY", "NDB", 42.5850, -70.9190, 100, 321.0),
    ("OWD", "NORWOOD", "NDB", 42.1900, -71.1740, 50, 397.0),
    ("GON", "GROTON", "NDB", 41.3280, -72.0500, 10, 257.0),
    ("HYA", "HYANNIS", "NDB", 41.6690, -70.2800, 50, 292.0),
]

def rec(ident, name, typ, lat, lon, elev, freq):
    def s(v):
        b = v.encode("utf-8"); n = len(b); out = bytearray()
        while n >= 0x80:
            out.append((n & 0x7F) | 0x80); n >>= 7
        out.append(n); return bytes(out) + b
    return (bytes([len(ident)]) + ident.encode("ascii") + bytes([len(typ)]) + s(name) + s(typ)
            + struct.pack("<ffff", lat, lon, elev, freq))

here = os.path.join(os.path.dirname(os.path.abspath(__file__)), "Datafiles")
for fname, rows in (("VORData.bin", VORS), ("NDBData.bin", NDBS)):
    with open(os.path.join(here, fname), "wb") as f:
        for r in rows:
            f.write(rec(*r))
