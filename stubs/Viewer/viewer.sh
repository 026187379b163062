#!/bin/sh
# Stand-in for the program registered for a document type: records the file it is given, one a line.
# Log: $STUB_VIEWER_LOG, or viewer.log beside this script.
log="${STUB_VIEWER_LOG:-$(dirname "$0")/viewer.log}"
for datei in "$@"; do
    printf '%s\n' "$datei" >> "$log"
done
