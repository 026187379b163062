#!/usr/bin/env python3
"""Builds the sample data of the program from the SQL files beside this script.

    python3 build.py [OUTDIR]        (OUTDIR defaults to the folder "out" beside this script)

OUTDIR/sample     the sample data folder: RENBEDOR.fgd, FSVIG.fgd, FSVIS.fgd and the files
OUTDIR/CD/Daten   a data CD: the sample data plus the update rows, no licences
OUTDIR/server     a LAN server data folder: the sample data plus the update rows and its licences

The .fgd files are SQLite databases. The PDFs are written here from the page index (FSVIS), one
page per index row; the equivalence lists and the printable contents come from the catalogue.
The .fgp documents are copied from files/ (each made once by the program's own DoEncrypt).
OUTDIR/sample, OUTDIR/CD and OUTDIR/server are replaced on every run.
"""
import os
import shutil
import sqlite3
import sys
import textwrap

HERE = os.path.dirname(os.path.abspath(__file__))

# SQL files applied to each folder's databases, in order.
FOLDERS = {
    "sample": {"RENBEDOR": ["sample_RENBEDOR.sql"],
               "FSVIS": ["sample_FSVIS.sql"]},
    os.path.join("CD", "Daten"): {"RENBEDOR": ["sample_RENBEDOR.sql", "update_RENBEDOR.sql", "cd_RENBEDOR.sql"],
                                  "FSVIS": ["sample_FSVIS.sql", "update_FSVIS.sql"]},
    "server": {"RENBEDOR": ["sample_RENBEDOR.sql", "update_RENBEDOR.sql", "server_RENBEDOR.sql"],
               "FSVIS": ["sample_FSVIS.sql", "update_FSVIS.sql"]},
}

# The document whose PDF carries the URI, GoTo and Launch links and the .cdr bookmark.
LINK_DOC = "PV-1.1.1.1-2"
CDR_FILE = "0101_Zeichnung.cdr"
HOMEPAGE = "http://www.verband.example/"


def sql(name):
    with open(os.path.join(HERE, name), encoding="utf-8") as f:
        return f.read()


def build_databases(folder, files):
    for db in ("RENBEDOR", "FSVIS"):
        con = sqlite3.connect(os.path.join(folder, db + ".fgd"))
        con.executescript(sql(db + ".sql"))
        for name in files[db]:
            con.executescript(sql(name))
        con.commit()
        con.close()
    con = sqlite3.connect(os.path.join(folder, "FSVIG.fgd"))
    con.executescript(sql("FSVIG.sql"))
    con.execute("ATTACH DATABASE ? AS seiten", (os.path.join(folder, "FSVIS.fgd"),))
    con.executescript(sql("FSVIG_data.sql"))
    con.commit()
    con.close()


# ---------------------------------------------------------------------------------------------
# A small PDF writer: A4 pages of Helvetica text, an outline, link annotations and document info.

def pdf_text(s):
    """A PDF literal string in WinAnsiEncoding."""
    b = s.encode("cp1252", "replace")
    return b"(" + b.replace(b"\\", b"\\\\").replace(b"(", b"\\(").replace(b")", b"\\)") + b")"


def pdf_utf16(s):
    """A PDF text string (outline titles, document info) as UTF-16BE."""
    return b"<FEFF" + s.encode("utf-16-be").hex().upper().encode() + b">"


def write_pdf(path, title, pages, subject="", links=False):
    """pages: one list of text lines per page. With links, page 1 gets a URI, a GoTo (to the
    last page) and a Launch link (to CDR_FILE), and the outline gets a .cdr bookmark."""
    objs = []  # object bodies, object n is objs[n - 1]

    def add(body):
        objs.append(body)
        return len(objs)

    def ref(n):
        return b"%d 0 R" % n

    catalog = add(None)
    pages_obj = add(None)
    outlines = add(None)
    font = add(b"<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>")
    font_bold = add(b"<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica-Bold /Encoding /WinAnsiEncoding >>")
    info = add(b"<< /Title " + pdf_utf16(title) + b" /Author " + pdf_utf16("Beispieldaten")
               + b" /Subject " + pdf_utf16(subject or title) + b" /Producer (build.py) >>")

    page_ids = [add(None) for _ in pages]
    link_labels = []
    annots = []
    if links:
        link_labels = [
            ("Internetseite des Verbandes: " + HOMEPAGE, b"<< /S /URI /URI " + pdf_text(HOMEPAGE) + b" >>"),
            ("Anhang auf Seite %d" % len(pages), b"<< /S /GoTo /D [" + ref(page_ids[-1]) + b" /Fit] >>"),
            ("Zeichnung 0101 (" + CDR_FILE + ")", b"<< /S /Launch /F " + pdf_text(CDR_FILE) + b" >>"),
        ]
        for i, (label, action) in enumerate(link_labels):
            y = 200 - i * 24
            annots.append(add(b"<< /Type /Annot /Subtype /Link /Rect [56 %d 400 %d] /Border [0 0 0] /A %s >>"
                              % (y - 4, y + 12, action)))

    for n, (pid, lines) in enumerate(zip(page_ids, pages), 1):
        c = [b"BT /F2 15 Tf 56 790 Td " + pdf_text(title + " ") + b" Tj ET",
             b"BT /F1 11 Tf 14 TL 56 760 Td"]
        for line in lines:
            c.append(pdf_text(line + " ") + b" Tj T*")
        c.append(b"ET")
        if n == 1 and link_labels:
            c.append(b"0 0 1 rg")
            for i, (label, _) in enumerate(link_labels):
                c.append(b"BT /F1 11 Tf 56 %d Td " % (200 - i * 24) + pdf_text(label + " ") + b" Tj ET")
            c.append(b"0 g")
        c.append(b"BT /F1 9 Tf 270 30 Td " + pdf_text("Seite %d von %d" % (n, len(pages))) + b" Tj ET")
        stream = b"\n".join(c)
        content = add(b"<< /Length %d >>\nstream\n" % len(stream) + stream + b"\nendstream")
        body = (b"<< /Type /Page /Parent " + ref(pages_obj) + b" /MediaBox [0 0 595 842]"
                b" /Resources << /Font << /F1 " + ref(font) + b" /F2 " + ref(font_bold) + b" >> >>"
                b" /Contents " + ref(content))
        if n == 1 and annots:
            body += b" /Annots [" + b" ".join(ref(a) for a in annots) + b"]"
        objs[pid - 1] = body + b" >>"

    # Outline: one bookmark per page (the title, then each page's first sentence); the link
    # document gets a second level and a bookmark named after the .cdr file, which frmPDF opens
    # from the data folder.
    items = [(title if n == 1 else " ".join(lines).split(". ")[0][:60] or "Seite %d" % n, n, [])
             for n, lines in enumerate(pages, 1)]
    if links:
        items[1][2].append(("2.1 Frostschutzschichten", 2))
        items.append((CDR_FILE, 1, []))
    top = []
    for text, page, children in items:
        oid = add(None)
        kids = [(add(None), ctext, cpage) for ctext, cpage in children]
        top.append((oid, text, page, kids))
    for i, (oid, text, page, kids) in enumerate(top):
        body = (b"<< /Title " + pdf_utf16(text) + b" /Parent " + ref(outlines)
                + b" /Dest [" + ref(page_ids[page - 1]) + b" /Fit]")
        if i > 0:
            body += b" /Prev " + ref(top[i - 1][0])
        if i < len(top) - 1:
            body += b" /Next " + ref(top[i + 1][0])
        if kids:
            body += b" /First " + ref(kids[0][0]) + b" /Last " + ref(kids[-1][0]) + b" /Count %d" % len(kids)
            for kid, ktext, kpage in kids:
                objs[kid - 1] = (b"<< /Title " + pdf_utf16(ktext) + b" /Parent " + ref(oid)
                                 + b" /Dest [" + ref(page_ids[kpage - 1]) + b" /Fit] >>")
        objs[oid - 1] = body + b" >>"
    objs[outlines - 1] = (b"<< /Type /Outlines /First " + ref(top[0][0]) + b" /Last " + ref(top[-1][0])
                          + b" /Count %d >>" % len(top))
    objs[pages_obj - 1] = (b"<< /Type /Pages /Kids [" + b" ".join(ref(p) for p in page_ids)
                           + b"] /Count %d >>" % len(page_ids))
    objs[catalog - 1] = (b"<< /Type /Catalog /Pages " + ref(pages_obj) + b" /Outlines " + ref(outlines)
                         + b" /PageMode /UseOutlines >>")

    out = bytearray(b"%PDF-1.4\n%\xe2\xe3\xcf\xd3\n")
    offsets = []
    for n, body in enumerate(objs, 1):
        offsets.append(len(out))
        out += b"%d 0 obj\n" % n + body + b"\nendobj\n"
    xref = len(out)
    out += b"xref\n0 %d\n0000000000 65535 f \n" % (len(objs) + 1)
    for o in offsets:
        out += b"%010d 00000 n \n" % o
    out += (b"trailer\n<< /Size %d /Root %s /Info %s >>\nstartxref\n%d\n%%%%EOF\n"
            % (len(objs) + 1, ref(catalog), ref(info), xref))
    with open(path, "wb") as f:
        f.write(out)


def wrap(text):
    return textwrap.wrap(text, 85) or [""]


def chunks(lines, size=48):
    return [lines[i:i + size] for i in range(0, len(lines), size)] or [[]]


# ---------------------------------------------------------------------------------------------

def write_files(folder):
    con = sqlite3.connect(os.path.join(folder, "RENBEDOR.fgd"))
    seiten = sqlite3.connect(os.path.join(folder, "FSVIS.fgd"))

    def page_texts(id_):
        return [r[0] for r in seiten.execute(
            "SELECT Inhalt FROM staArtikelInhaltSeiten WHERE IDArtikel = ? ORDER BY Seite", (id_,))]

    # (ID, title, file) of every row that names a file
    rows = con.execute(
        "SELECT IDProduktVersion, Titel, DateiDatei FROM staProduktVersionen"
        " UNION ALL SELECT IDArtikel, ArtikelDatei, ArtikelDatei FROM staProduktVersionenArtikel"
        " UNION ALL SELECT IDArtikel, Bezeichnung, ArtikelDatei FROM staProduktgruppenArtikelgruppenArtikel"
        " UNION ALL SELECT IDArtikel, Bezeichnung, ArtikelDatei FROM pubRENBEDORAktuellStrasse"
        " UNION ALL SELECT IDArtikel, Bezeichnung, ArtikelDatei FROM pubRENBEDORAktuellSchiene").fetchall()
    for id_, title, datei in rows:
        texts = page_texts(id_) or [title]
        ext = os.path.splitext(datei)[1].lower()
        if ext == ".pdf":
            write_pdf(os.path.join(folder, datei), title, [wrap(t) for t in texts], links=(id_ == LINK_DOC))
        elif ext == ".fgp":
            # made once from this document's PDF by the program's own DoEncrypt
            shutil.copy(os.path.join(HERE, "files", datei), os.path.join(folder, datei))
        else:
            with open(os.path.join(folder, datei), "w", encoding="utf-8", newline="\r\n") as f:
                f.write(title + "\n\n" + "\n".join(texts) + "\n")

    # printable contents of each production: its index text, then the entries valid at its date
    for id_, pg, bez, datei, stichdatum in con.execute(
            "SELECT IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltDatei, Stichdatum FROM staCDProduktion").fetchall():
        lines = []
        for t in page_texts(id_):
            lines += wrap(t)
        lines.append("")
        for nummer, titel, idart in con.execute(
                "SELECT NUMMER, Titel, IDArt FROM staProduktgruppenstruktur WHERE IDProduktgruppe = ?"
                " AND (Ausgabedatum IS NULL OR Ausgabedatum <= ?) AND (Ausserkraftdatum IS NULL OR Ausserkraftdatum > ?)"
                " ORDER BY NUMMER", (pg, stichdatum, stichdatum)):
            lines.append("   " * (min(idart, 4) - 1) + nummer + "  " + titel)
        write_pdf(os.path.join(folder, datei), "Inhaltsverzeichnis " + bez, chunks(lines))

    # the two equivalence lists (new numbering to old, old to new) of the Straßenwesen group
    entries = con.execute("SELECT NUMMER, NUMMERAlt, Titel FROM staProduktgruppenstruktur"
                          " WHERE IDProduktgruppe = 'PG-STRASSE' AND NUMMERAlt IS NOT NULL").fetchall()
    lines = ["Nummer neu  ->  Nummer alt    Titel", ""] + [
        "%-12s -> %-12s %s" % e for e in sorted(entries)]
    write_pdf(os.path.join(folder, "Inh_0603_n_060117_v1.pdf"), "Äquivalenzliste neu - alt", chunks(lines))
    lines = ["Nummer alt  ->  Nummer neu    Titel", ""] + [
        "%-12s -> %-12s %s" % (a, n, t) for n, a, t in sorted(entries, key=lambda e: e[1])]
    write_pdf(os.path.join(folder, "Inh_0603_a_060117_v1.pdf"), "Äquivalenzliste alt - neu", chunks(lines))

    # the drawing that the link document's Launch link and .cdr bookmark open
    with open(os.path.join(folder, CDR_FILE), "w", encoding="utf-8") as f:
        f.write("Platzhalter für eine Zeichnungsdatei (Beispieldaten).\n")

    con.close()
    seiten.close()


def main():
    out = os.path.abspath(sys.argv[1] if len(sys.argv) > 1 else os.path.join(HERE, "out"))
    for sub in ("sample", "CD", "server"):
        shutil.rmtree(os.path.join(out, sub), ignore_errors=True)
    for sub, files in FOLDERS.items():
        folder = os.path.join(out, sub)
        os.makedirs(folder)
        build_databases(folder, files)
        write_files(folder)
    print("Sample data built in " + out)


if __name__ == "__main__":
    main()
