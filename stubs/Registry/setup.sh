#!/bin/sh
# Stand-in setup of the Windows registry entries that the program finds on a Windows machine,
# written into Mono's file registry (the folder that MONO_REGISTRY_PATH names).
# Mono keeps each key as a folder (lower case) with its values in values.xml, HKEY_CLASSES_ROOT under
# ClassesRoot/ and HKEY_LOCAL_MACHINE under LocalMachine/.
#
# usage: setup.sh <registry folder> [proxy port] [extension] [data folder]
#   - association: HKCR\<extension> (default .txt) -> txtfile, whose shell\open\command runs the
#     viewer stand-in (stubs/Viewer/viewer.sh) with the file (modOpenFile.MakeFileOpen);
#   - with a proxy port: HKLM\SOFTWARE\QuabeNor value ProxyServer = http://127.0.0.1:<port>, the
#     web service stand-in;
#   - with a data folder: the values LastDB and LocalDB of that key, which the data-path dialog saves
#     for a local folder, as an existing installation has them. The key's other values are kept.
# The browser stand-in needs no registry entry: put stubs/Browser/xdg first on PATH.
set -e
[ -n "$1" ] || { echo "usage: $0 <registry folder> [proxy port] [extension] [data folder]" >&2; exit 2; }
reg="$1"
port="$2"
ext=$(printf '%s' "${3:-.txt}" | tr 'A-Z' 'a-z')
stubs=$(cd "$(dirname "$0")/.." && pwd)

xmltext() {
    printf '%s' "$1" | sed -e 's/&/\&amp;/g' -e 's/</\&lt;/g' -e 's/>/\&gt;/g' -e 's/"/\&quot;/g'
}

# writes the default value of a key (the whole values.xml: these keys hold nothing else)
standardwert() {
    mkdir -p "$reg/ClassesRoot/$1"
    printf '<values>\n<value name=""\ntype="string">%s</value>\n</values>\n' "$(xmltext "$2")" \
        > "$reg/ClassesRoot/$1/values.xml"
}

standardwert "$ext" "txtfile"
standardwert "txtfile/shell/open/command" "\"$stubs/Viewer/viewer.sh\" \"%1\""

# writes one value of HKLM\SOFTWARE\QuabeNor and keeps the key's others
wert() {
    key="$reg/LocalMachine/software/quabenor"
    mkdir -p "$key"
    [ -f "$key/values.xml" ] || printf '<values>\n</values>\n' > "$key/values.xml"
    sed -i -e "/<value name=\"$1\"/,/<\/value>/d" \
           -e "s|</values>|<value name=\"$1\"\ntype=\"string\">$(xmltext "$2" | sed 's/[&|\\]/\\&/g')</value>\n</values>|" \
        "$key/values.xml"
}

[ -z "$port" ] || wert ProxyServer "http://127.0.0.1:$port"
if [ -n "${4:-}" ]; then
    wert LastDB "$4"
    wert LocalDB "$4"
fi
