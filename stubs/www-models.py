#!/usr/bin/env python3
"""Placeholder 3D models for the stand-in model server (serve-www.sh serves stubs/www).

The vendor's server holds one .zip per model at .../valtelix/models3d/<standard|magx|mivanex>/.
This reads the model names from the shipped data files as the program does and writes, for each,
a small valid .zip holding a text file that names the model, into
stubs/www/valtelix/models3d/<folder>/, the same paths the download code builds:
  * parts (partslist5.txt, partslistMivanex51.txt): the STEP and Parasolid columns, trimmed, the
    name after the last "/", in the folder of the part's type (1 standard, 2 magx, 3 mivanex), as
    PartsList.processPart3DName and Parts3DModelFile do;
  * lenses (CCD5.txt with the STEP/Parasolid spelling fixes of Lenses.validateName3DFile*,
    CCD51afocal.txt, CCD51AfocalMivanex.txt): in standard/, as Lenses.Lens3DModelFilePath does;
  * the file name is Models3DSingle.Model3DFileName: the name itself if it contains ".zip",
    else the name and ".zip".
Archives of models no longer named are removed. Fixed dates keep the archives byte-identical
between runs. Usage: python3 stubs/www-models.py [data folder, default src/Data]
"""
import csv, os, sys, zipfile

HERE = os.path.dirname(os.path.abspath(__file__))
DATA = sys.argv[1] if len(sys.argv) > 1 else os.path.normpath(os.path.join(HERE, "..", "src", "Data"))
ROOT = os.path.join(HERE, "www", "valtelix", "models3d")
FOLDERS = {1: "standard", 2: "magx", 3: "mivanex"}


def read_lines(name):
    path = os.path.join(DATA, name)
    if not os.path.exists(path):
        print("missing (skipped): " + path)
        return []
    with open(path, encoding="utf-8", errors="replace") as f:
        return f.read().splitlines()


def parts(name, n_fields, i_step):
    """(type, part no, STEP, Parasolid) of each line with exactly n_fields comma fields."""
    for line in read_lines(name)[1:]:
        fields = line.replace("\t", " ").split(",")
        if len(fields) != n_fields or not fields[0].strip().isdigit():
            continue
        yield int(fields[0]), fields[3].strip(), fields[i_step], fields[i_step + 1]


def lenses(name, n_fields, i_step):
    """(part no, STEP, Parasolid) of each record of n_fields fields read as VB's Input reads them."""
    tokens = []
    for row in csv.reader(read_lines(name)[1:], skipinitialspace=True):
        tokens.extend(t.strip() for t in row)
    while tokens:
        while tokens and tokens[0] == "":
            tokens.pop(0)                       # empty fields before the family are skipped
        record, tokens = tokens[:n_fields], tokens[n_fields:]
        if len(record) == n_fields:
            yield record[1], record[i_step], record[i_step + 1]


def spelled(name, suffix):
    """Lenses.validateName3DFileStep/ParaSolid: "-step" becomes "_step"; other "_" become "-"."""
    name = name.replace("-" + suffix, "_" + suffix)
    rest = name.replace("_" + suffix, "")
    return rest.replace("_", "-") + "_" + suffix if "_" in rest else name


def leaf(name):
    return name.strip().split("/")[-1]


models = {}                                     # (folder, zip file) -> (model, description)
def add(folder, name, kind, part):
    name = name.strip()
    if name:
        models.setdefault((folder, name if ".zip" in name else name + ".zip"),
                          (name, "%s model %s of %s" % (kind, name, part)))

for part_type, part, step, para in list(parts("partslist5.txt", 7, 5)) + list(parts("partslistMivanex51.txt", 10, 8)):
    if part_type in FOLDERS:
        add(FOLDERS[part_type], leaf(step), "STEP", part)
        add(FOLDERS[part_type], leaf(para), "Parasolid", part)
for part, step, para in lenses("CCD5.txt", 20, 15):
    add("standard", spelled(step, "step") if step else "", "STEP", part)
    add("standard", spelled(para, "para") if para else "", "Parasolid", part)
for file_name, n_fields, i_step in (("CCD51afocal.txt", 18, 15), ("CCD51AfocalMivanex.txt", 42, 14)):
    for part, step, para in lenses(file_name, n_fields, i_step):
        add("standard", step, "STEP", part)
        add("standard", para, "Parasolid", part)

for folder in FOLDERS.values():
    os.makedirs(os.path.join(ROOT, folder), exist_ok=True)
    for old in os.listdir(os.path.join(ROOT, folder)):
        if (folder, old) not in models:
            os.remove(os.path.join(ROOT, folder, old))
for (folder, file_name), (name, text) in sorted(models.items()):
    info = zipfile.ZipInfo(name.replace(".zip", "") + ".txt", date_time=(2020, 1, 1, 0, 0, 0))
    info.compress_type = zipfile.ZIP_DEFLATED
    with zipfile.ZipFile(os.path.join(ROOT, folder, file_name), "w") as z:
        z.writestr(info, "Placeholder for the %s, served for tries by stubs/serve-www.sh;\r\n"
                         "the vendor's model server holds the real model.\r\n" % text)
print("%d model archives in %s" % (len(models), ROOT))
