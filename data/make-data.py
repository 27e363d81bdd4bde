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


# Patterns 1..3: a base of the picture size plus a margin, PIC1 inside it, the file name below.
rows = []
for p, s in ((1, 64), (2, 96), (3, 128)):
    rows.append(("INSERT INTO PATNAME VALUES (?, ?, 1)", (p, "□%d" % s)))
    for sel, tname, tno, box in ((0, "Base", 0, (0, 0, s + 12, s + 32)),
                                 (1, "PIC1", 1, (6, 6, s, s)),
                                 (8, "TX2(FName)", 3, (6, s + 8, s, 18))):
        rows.append(("INSERT INTO PATDATA VALUES (?, ?, ?, 1, ?, ?, ?, ?, ?, ?)", ((p - 1) * 10 + sel + 1, p, sel, tname, tno) + box))
make("Pat.ipe", PAT, rows)
make("SPat.ipe", PAT)
make("_ISconfig.isb", ISB)

# NON.JPG: a blank (white) 64x64 JPEG placeholder, made with ImageMagick.
subprocess.run(["convert", "-size", "64x64", "xc:white", os.path.join(HERE, "NON.JPG")], check=True)
