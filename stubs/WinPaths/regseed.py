# Stand-in for the installer's registry step: writes the keys of Windows .reg
# files (REGEDIT4 / "Windows Registry Editor Version 5.00" text) into Mono's
# registry (~/.mono/registry, a folder per key, lower-case, with values.xml).
# A value already there is run data and is kept; REGSEED_FORCE=1 overwrites.
# Usage: python3 regseed.py FILE.reg ...
import base64, os, re, sys
import xml.etree.ElementTree as ET
from xml.sax.saxutils import escape

MACHINE = os.environ.get("MONO_REGISTRY_PATH") or "/etc/mono/registry"
USER = os.path.join(os.path.expanduser("~"), ".mono", "registry")
HIVES = {"HKEY_CURRENT_USER": (USER, "CurrentUser"), "HKCU": (USER, "CurrentUser"),
         "HKEY_LOCAL_MACHINE": (MACHINE, "LocalMachine"), "HKLM": (MACHINE, "LocalMachine"),
         "HKEY_CLASSES_ROOT": (MACHINE, "ClassesRoot"), "HKCR": (MACHINE, "ClassesRoot"),
         "HKEY_USERS": (MACHINE, "Users"), "HKU": (MACHINE, "Users"),
         "HKEY_CURRENT_CONFIG": (MACHINE, "CurrentConfig"), "HKCC": (MACHINE, "CurrentConfig")}


def read_text(path):
    raw = open(path, "rb").read()
    if raw[:2] in (b"\xff\xfe", b"\xfe\xff"):
        return raw.decode("utf-16")
    return raw.decode("utf-8-sig")


def logical_lines(text):
    """Lines with the '\\' continuations of hex values joined."""
    out, cur = [], ""
    for line in text.splitlines():
        s = line.strip()
        if cur:
            s = cur + s
            cur = ""
        if s.endswith("\\") and re.search(r"=\s*hex(\([0-9a-fA-F]+\))?:", s):
            cur = s[:-1]
            continue
        out.append(s)
    if cur:
        out.append(cur)
    return out


def unquote(s, i):
    """Reads a "..." string starting at s[i] == '"'; returns (text, next index)."""
    buf, i = [], i + 1
    while i < len(s):
        c = s[i]
        if c == "\\" and i + 1 < len(s):
            buf.append(s[i + 1])
            i += 2
            continue
        if c == '"':
            return "".join(buf), i + 1
        buf.append(c)
        i += 1
    raise ValueError("unterminated string")


def parse_value(data):
    """Windows .reg value text -> (mono type, python value)."""
    if data.startswith('"'):
        return "string", unquote(data, 0)[0]
    low = data.lower()
    if low.startswith("dword:"):
        n = int(data[6:], 16)
        return "int", n - (1 << 32) if n >= 1 << 31 else n
    m = re.match(r"hex(?:\(([0-9a-fA-F]+)\))?:(.*)$", data, re.S)
    if not m:
        raise ValueError("unknown value " + data)
    kind = int(m.group(1) or "3", 16)
    b = bytes(int(x, 16) for x in re.split(r"[,\s]+", m.group(2).strip()) if x)
    if kind == 1 or kind == 2:
        t = b.decode("utf-16-le").split("\0")[0]
        return ("string" if kind == 1 else "expand"), t
    if kind == 7:
        parts = b.decode("utf-16-le").split("\0")
        while parts and parts[-1] == "":
            parts.pop()
        return "string-array", parts
    if kind == 4:
        n = int.from_bytes(b[:4], "little", signed=True)
        return "int", n
    if kind == 11:
        return "qword", int.from_bytes(b[:8], "little", signed=True)
    return "bytearray", b


def load(path):
    vals = {}
    if os.path.exists(path):
        for v in ET.parse(path).getroot().findall("value"):
            t = v.get("type")
            if t == "string-array":
                vals[v.get("name")] = (t, [s.text or "" for s in v.findall("string")])
            else:
                vals[v.get("name")] = (t, v.text or "")
    return vals


def save(path, vals):
    q = {'"': "&quot;", "'": "&apos;"}
    out = ["<values>"]
    for name, (t, v) in vals.items():
        head = '<value name="%s"\ntype="%s">' % (escape(name, q), t)
        if t == "string-array":
            out.append(head + "".join("\n<string>%s</string>" % escape(s, q) for s in v) + "\n</value>")
        else:
            if t == "bytearray" and isinstance(v, bytes):
                v = base64.b64encode(v).decode()
            out.append(head + escape(str(v), q) + "</value>")
    out.append("</values>")
    tmp = path + ".tmp"
    with open(tmp, "w", encoding="utf-8") as f:
        f.write("\n".join(out))
    os.replace(tmp, path)


def key_dir(key):
    parts = [p for p in key.split("\\") if p]
    store, hive = HIVES[parts[0].upper()]
    return os.path.join(store, hive, *[p.lower() for p in parts[1:]])


def seed(path, force):
    keys, cur = {}, None
    for line in logical_lines(read_text(path)):
        if not line or line.startswith(";") or line.startswith("REGEDIT4") or line.startswith("Windows Registry Editor"):
            continue
        if line.startswith("["):
            name = line[1:line.rindex("]")]
            if name.startswith("-"):
                sys.stderr.write("regseed: %s: key deletion ignored: %s\n" % (path, name))
                cur = None
                continue
            cur = keys.setdefault(key_dir(name), {})
            continue
        if cur is None:
            continue
        if line.startswith("@="):
            name, rest = "", line[2:]
        else:
            name, i = unquote(line, 0)
            rest = line[i:].lstrip()[1:].lstrip()
        if rest == "-":
            sys.stderr.write("regseed: %s: value deletion ignored: %s\n" % (path, name))
            continue
        cur[name] = parse_value(rest)
    n = 0
    for d, vals in keys.items():
        os.makedirs(d, exist_ok=True)
        f = os.path.join(d, "values.xml")
        have = load(f)
        new = {k: v for k, v in vals.items() if force or k not in have}
        if new or not vals:
            have.update(new)
            if have:
                save(f, have)
            n += len(new)
    return n


if __name__ == "__main__":
    force = os.environ.get("REGSEED_FORCE") == "1"
    total = 0
    for p in sys.argv[1:]:
        try:
            total += seed(p, force)
        except (OSError, ValueError, KeyError, ET.ParseError) as e:
            sys.stderr.write("regseed: %s: %s\n" % (p, e))
            sys.exit(1)
    print("regseed: %d value(s) written" % total)
