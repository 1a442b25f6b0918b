#!/usr/bin/env python3
"""Writes the station files the program ships beside itself (ASA_DataFilesWorker reads them on the
first start and copies them to its data folder), from 004's sample data (a few real airports and
navaids in the US north-east, 004_WorldData/data/Datafiles):
  Airports.dat       lines "ICAO,lat,lon,elevation_ft"                       (ReadAirportsFile)
  VORStations.dat    the records of VORData.bin / NDBData.bin, with the byte after the ident set to
  NDBStations.dat    the TACAN flag ReadVOR/NDBStationsFile read there (0 VOR, 1 NDB):
                       byte identLength, ident, byte TACAN, name and type as .NET BinaryWriter
                       strings, lat, lon, elev ft, freq as little-endian Singles
Run from anywhere: python3 make_station_files.py"""
import os
here = os.path.dirname(os.path.abspath(__file__))
src = os.path.join(here, "..", "..", "004_WorldData", "data", "Datafiles")

def records(data):
    i = 0
    while i < len(data):
        start = i
        i += 1 + data[i]            # ident
        flag_at = i
        i += 1                      # byte after the ident
        for _ in range(2):          # name, type (short strings: one length byte)
            i += 1 + data[i]
        i += 16                     # four Singles
        yield start, flag_at, data[start:i]

def navaid_file(src_name, name, tacan):
    data = open(os.path.join(src, src_name), "rb").read()
    with open(os.path.join(here, name), "wb") as f:
        for start, flag_at, rec in records(data):
            rec = bytearray(rec)
            rec[flag_at - start] = tacan
            f.write(rec)

with open(os.path.join(src, "AllAirports.csv")) as s, open(os.path.join(here, "Airports.dat"), "w", newline="\r\n") as out:
    for line in s:
        if line.strip():
            out.write(line.strip() + "\n")
navaid_file("VORData.bin", "VORStations.dat", 0)
navaid_file("NDBData.bin", "NDBStations.dat", 1)
