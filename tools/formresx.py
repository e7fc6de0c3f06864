#!/usr/bin/env python3
"""Writes the .resx of a form from its designer file, in its plainest working form.

The first commit has no .resx files. A designer that builds a ComponentResourceManager needs its
form's .resources to exist, and every ImageList whose ImageStream it reads needs a stream holding
as many images as its SetKeyName calls name. Everything else the designer reads (images, icons)
stays absent: GetObject gives Nothing. Art that is missing is a blank, transparent placeholder.

Mono's ResXResourceWriter cannot serialise an ImageListStreamer, so the stream is written here:
a BinaryFormatter record of System.Windows.Forms.ImageListStreamer whose "Data" member holds
"MSFt" followed by the run-length coded image list (header, then one bitmap of all images).

usage: tools/formresx.py FORM.Designer.vb [...]   (writes CLASS.resx beside each designer file)
"""
import base64, os, re, struct, sys

def lps(s):
    b = s.encode("utf-8")
    n, out = len(b), bytearray()
    while True:
        c = n & 0x7F
        n >>= 7
        out.append(c | (0x80 if n else 0))
        if not n:
            return bytes(out) + b

def bmp(width, height):
    """A 24-bit bitmap of one colour (white; with the background CLR_NONE the colour of pixel 0,0 is the transparent one)."""
    row = (width * 3 + 3) & ~3
    pixels = (b"\xff\xff\xff" * width + b"\0" * (row - width * 3)) * height
    info = struct.pack("<IiiHHIIiiII", 40, width, height, 1, 24, 0, len(pixels), 2835, 2835, 0, 0)
    # Mono takes the bitmap's length as bfSize + biSizeImage, as its own writer leaves bfSize at
    # the size of the headers; so does this one.
    return b"BM" + struct.pack("<IHHI", 14 + len(info), 0, 0, 14 + len(info)) + info + pixels

def image_list_data(count, cx, cy):
    cols = 4
    rows = (count + cols - 1) // cols
    header = b"IL" + struct.pack("<HHHHHHIH4h", 0x101, count, count, 4, cx, cy, 0xFFFFFFFF, 0x18, -1, -1, -1, -1)
    raw = header + bmp(cols * cx, max(rows, 1) * cy)
    out, i = bytearray(b"MSFt"), 0
    while i < len(raw):
        j = i
        while j < len(raw) and j - i < 255 and raw[j] == raw[i]:
            j += 1
        out += bytes([j - i, raw[i]])
        i = j
    return bytes(out)

def streamer(count, cx, cy):
    data = image_list_data(count, cx, cy)
    rec = bytearray(b"\x00" + struct.pack("<iiii", 1, -1, 1, 0))
    rec += b"\x0c" + struct.pack("<i", 2) + lps("System.Windows.Forms, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089")
    rec += b"\x05" + struct.pack("<i", 1) + lps("System.Windows.Forms.ImageListStreamer") + struct.pack("<i", 1) + lps("Data")
    rec += b"\x07\x02" + struct.pack("<i", 2)
    rec += b"\x09" + struct.pack("<i", 3)
    rec += b"\x0f" + struct.pack("<ii", 3, len(data)) + b"\x02" + data
    rec += b"\x0b"
    return bytes(rec)

HEAD = """<?xml version="1.0" encoding="utf-8"?>
<root>
  <resheader name="resmimetype"><value>text/microsoft-resx</value></resheader>
  <resheader name="version"><value>2.0</value></resheader>
  <resheader name="reader"><value>System.Resources.ResXResourceReader, System.Windows.Forms, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089</value></resheader>
  <resheader name="writer"><value>System.Resources.ResXResourceWriter, System.Windows.Forms, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089</value></resheader>
  <assembly alias="System.Windows.Forms" name="System.Windows.Forms, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089" />
"""

def resx(designer):
    text = open(designer, encoding="utf-8-sig", errors="replace").read()
    cls = re.search(r"^\s*(?:<[^>\n]*>\s*)?(?:Partial\s+)?(?:Public\s+|Friend\s+)?(?:Partial\s+)?Class\s+(\w+)", text, re.M | re.I).group(1)
    out = HEAD
    for name in sorted(set(re.findall(r'resources\.GetObject\("([\w.]+)\.ImageStream"\)', text))):
        keys = [int(n) for n in re.findall(r"Me\.%s\.Images\.SetKeyName\((\d+)," % re.escape(name), text)]
        size = re.search(r"Me\.%s\.ImageSize = New System\.Drawing\.Size\((\d+), (\d+)\)" % re.escape(name), text)
        cx, cy = (int(size.group(1)), int(size.group(2))) if size else (16, 16)
        data = base64.b64encode(streamer(max(keys) + 1 if keys else 0, cx, cy)).decode()
        out += ('  <data name="%s.ImageStream" mimetype="application/x-microsoft.net.object.binary.base64" '
                'type="System.Windows.Forms.ImageListStreamer, System.Windows.Forms">\n    <value>%s</value>\n  </data>\n'
                % (name, data))
    path = os.path.join(os.path.dirname(designer), cls + ".resx")
    with open(path, "w", encoding="utf-8", newline="\r\n") as f:
        f.write(out + "</root>\n")
    return path

if __name__ == "__main__":
    for d in sys.argv[1:]:
        print(resx(d))
