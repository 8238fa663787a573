#!/usr/bin/env bash
# Starts the program: builds it, starts the SQL Server stand-in on 127.0.0.1 (port SQL_PORT, default 14330;
# its database files in .run/data, kept across starts), writes the settings file's Connection/* nodes for
# it when they are missing, and runs Solledex under Mono (on a virtual display where there is none).
set -euo pipefail
cd "$(dirname "$0")/.."
scripts/setup.sh
export MONO_IOMAP=all
SQL_PORT="${SQL_PORT:-14330}"
dotnet build Enterprise.sln -v q -nologo
mkdir -p .run/data
BIN=004_Solledex/src/bin/Debug/net48

dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll "$SQL_PORT" .run/data > .run/sqlserver.log 2>&1 &
PIDS=($!)
trap 'kill "${PIDS[@]}" 2>/dev/null || true' EXIT

# The Connection/* nodes as frm_DatabaseConnection writes them (a SQL login; the stand-in takes any
# password, so the stored one is empty), only where the settings file has none yet.
python3 - "$BIN/Config.xml" "127.0.0.1,$SQL_PORT" <<'EOF'
import os, sys, xml.etree.ElementTree as ET
path, server = sys.argv[1], sys.argv[2]
root = ET.parse(path).getroot() if os.path.exists(path) else ET.Element("Config")
conn = root.find("Connection")
if conn is None or not (conn.findtext("ServerName") or "").strip():
    if conn is None:
        conn = ET.SubElement(root, "Connection")
    for key, value in [("DBType", "3"), ("ServerName", server), ("DatabaseName", "Solledex"),
                       ("IsNT", "0"), ("Account", "sa"), ("Password", "")]:
        node = conn.find(key)
        if node is None:
            node = ET.SubElement(conn, key)
        node.text = value
    ET.ElementTree(root).write(path, encoding="utf-8", xml_declaration=True)
EOF

RUN=(mono "$BIN/Solledex.exe")
if [ -z "${DISPLAY:-}" ]; then RUN=(xvfb-run -a "${RUN[@]}"); fi
"${RUN[@]}"
