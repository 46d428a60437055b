#!/usr/bin/env bash
# Builds the module, prepares the database and opens the named screen on the current display:
#   ./start.sh S07F_LoaiTheVip        ./start.sh CKhuyenMai 2026-12-15
set -euo pipefail
cd "$(dirname "$0")"
dotnet build example/S07Example.vbproj -v q -nologo >/dev/null
./setup-db.sh >/dev/null
export MONO_WINFORMS_XIM_STYLE=disabled
exec mono example/bin/Debug/net48/S07Example.exe "$@"
