#!/bin/sh
# Stand-in for the web browser: records each address it is given, one a line, and opens nothing.
# Log: $STUB_BROWSER_LOG, or browser.log beside this script.
log="${STUB_BROWSER_LOG:-$(dirname "$0")/browser.log}"
for adresse in "$@"; do
    printf '%s\n' "$adresse" >> "$log"
done
