#!/bin/bash
# Starts the program on the current X display: PostgreSQL with the two databases, the build
# when there is none yet, and the work-folder setting (registry SYS/AP7/WorkDir, which Mono
# keeps under ~/.mono/registry) pointed at a folder here, since the code's default C:\APClient
# means nothing on Linux. VELROREN_WORKDIR chooses that folder (default ~/APClient).
set -euo pipefail
cd "$(dirname "$0")"
bash pg.sh
[ -f EXE/VELROREN.exe ] || dotnet build src/VELROREN.vbproj
work="${VELROREN_WORKDIR:-$HOME/APClient}"
reg="$HOME/.mono/registry/CurrentUser/software/vb and vba program settings/sys/ap7"
mkdir -p "$work" "$reg"
if ! grep -q 'name="WorkDir"' "$reg/values.xml" 2>/dev/null; then
    [ -f "$reg/values.xml" ] || echo '<values>' > "$reg/values.xml"
    sed -i '/<\/values>/d' "$reg/values.xml"
    printf '<value name="WorkDir"\ntype="string">%s</value>\n</values>\n' "$work" >> "$reg/values.xml"
fi
cd EXE
MONO_IOMAP=all exec mono VELROREN.exe "$@"
