#!/usr/bin/env python3
"""Makes the database files in data/ (SQLite, read by column position). Run: python3 data/make-data.py"""
import os, sqlite3, subprocess

HERE = os.path.dirname(os.path.abspath(__file__))
PAT = ["CREATE TABLE PATNAME (ID INTEGER, PNAME TEXT NOT NULL DEFAULT '', USEF INTEGER)",
       "CREATE TABLE PATDATA (K INTEGER, PNO INTEGER, SEL INTEGER, FLAG INTEGER, TNAME TEXT NOT NULL DEFAULT '',"
       " TNO INTEGER, SX INTEGER, SY INTEGER, X INTEGER, Y INTEGER)"]
ISB = ["CREATE TABLE BUFF (ID INTEGER, C01 INTEGER, C02 INTEGER, C03 TEXT NOT NULL DEFAULT '', C04 TEXT NOT NULL DEFAULT '',"
       " C05 INTEGER, C06 INTEGER, C07 INTEGER, C08 INTEGER" + "".join(", C%02d TEXT NOT NULL DEFAULT ''" % i for i in range(9, 15)) + ")"]


def make(name, tables, rows=()):
    path = os.path.join(HERE, name)
    if os.path.exists(path):
        os.remove(path)
    db = sqlite3.connect(path)
    for t in tables:
        db.execute(t)
    for sql, values in rows:
        db.execute(sql, values)
    db.commit()
    db.close()


# Every slot, as the editor writes them (DBBUF初期設定): 200 patterns unnamed and unused, each with ten
# rows SEL 0..9 (Base 265 by 265 and in use, the rest unused and of zero size). Patterns 1..3 then get a
# base of the picture size plus a margin, PIC1 inside it and the file name below.
NAMES = ["Base", "PIC1", "PIC2", "PIC3", "PIC4", "PIC5", "PIC6", "TX1(INO)", "TX2(FName)", "TX3(Size)"]
TNOS = [0, 1, 1, 1, 1, 1, 1, 2, 3, 4]
names = {p: ("", 0) for p in range(1, 201)}
items = {(p - 1) * 10 + sel + 1: (p, sel, 1 if sel == 0 else 0, NAMES[sel], TNOS[sel], 0, 0) + ((265, 265) if sel == 0 else (0, 0))
         for p in range(1, 201) for sel in range(10)}
for p, s in ((1, 64), (2, 96), (3, 128)):
    names[p] = ("□%d" % s, 1)
    for sel, box in ((0, (0, 0, s + 12, s + 32)), (1, (6, 6, s, s)), (8, (6, s + 8, s, 18))):
        items[(p - 1) * 10 + sel + 1] = (p, sel, 1, NAMES[sel], TNOS[sel]) + box
rows = [("INSERT INTO PATNAME VALUES (?, ?, ?)", (p,) + names[p]) for p in sorted(names)]
rows += [("INSERT INTO PATDATA VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", (k,) + items[k]) for k in sorted(items)]
make("Pat.ipe", PAT, rows)
make("SPat.ipe", PAT)
make("_ISconfig.isb", ISB)

# NON.JPG: a blank (white) 64x64 JPEG placeholder, made with ImageMagick.
subprocess.run(["convert", "-size", "64x64", "xc:white", os.path.join(HERE, "NON.JPG")], check=True)
