#!/usr/bin/env bash
# Lays out the application-server stand-in into the folder $1 (called by ../../start.sh).
set -euo pipefail
src="$(cd "$(dirname "$0")" && pwd)"
dst="$1"
mkdir -p "$dst/bin" "$dst/App_Data"
cp "$src"/*.asmx "$src"/*.ashx "$src"/Global.asax "$src"/web.config "$dst"/ 2>/dev/null || true
cp "$src"/bin/Debug/*.dll "$dst/bin/"
cp "$src"/Store.sql "$src"/Seed.sql "$dst/App_Data/" 2>/dev/null || true
