#!/bin/bash
# Installs and starts what this machine lacks to build, run and test the program under Mono (Debian):
# Mono, gcc, Xvfb, Japanese fonts ("ＭＳ ゴシック" shown as IPAGothic); the .xls/.xlsx associations Excel's installer would register
# (HKEY_CLASSES_ROOT in Mono's registry); a CUPS scheduler with one queue that discards what it gets.
set -e
need=""
for p in mono-complete gcc xvfb xauth fonts-ipafont-gothic cups-daemon cups-client; do
    dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
    apt-get update >/dev/null
    DEBIAN_FRONTEND=noninteractive apt-get install -y --no-install-recommends $need >/dev/null
fi

# The forms' Japanese fonts, with metrics like Windows' (the forms scale by font).
if [ ! -f /etc/fonts/local.conf ]; then
    cat > /etc/fonts/local.conf <<'XML'
<?xml version="1.0"?><!DOCTYPE fontconfig SYSTEM "fonts.dtd">
<fontconfig>
  <match target="pattern"><test name="family" qual="any"><string>ＭＳ ゴシック</string></test>
    <edit name="family" mode="assign" binding="strong"><string>IPAGothic</string></edit></match>
  <match target="pattern"><test name="family" qual="any"><string>MS UI Gothic</string></test>
    <edit name="family" mode="assign" binding="strong"><string>IPAPGothic</string></edit></match>
</fontconfig>
XML
fi

root="${MONO_REGISTRY_PATH:-/etc/mono/registry}/ClassesRoot"
key() {  # folder, default value
    mkdir -p "$1"
    printf '<values>\n<value name=""\ntype="string">%s</value>\n</values>\n' "$2" > "$1/values.xml"
}
key "$root/.xls" "Excel.Sheet.8"
key "$root/.xlsx" "Excel.Sheet.12"
for p in excel.sheet.8 excel.sheet.12; do
    key "$root/$p" "Excel Worksheet"
    key "$root/$p/shell/open/command" '&quot;EXCEL.EXE&quot; &quot;%1&quot;'
done

if ! lpstat -r 2>/dev/null | grep -q "is running"; then
    mkdir -p /run/cups
    (cupsd -f >/dev/null 2>&1 &)
    for i in $(seq 100); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.1; done
fi
lpstat -p Null >/dev/null 2>&1 || { lpadmin -p Null -E -v file:///dev/null; lpadmin -d Null; }
