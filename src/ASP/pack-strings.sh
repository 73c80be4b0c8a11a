#!/usr/bin/env bash
# Packs the page's string resource into a .res file for <Win32Resource>: the empty entry every .res
# file opens with, then the text as resource type 3771 (0xEBB), name 101, language 0.
# Usage: pack-strings.sh TEXT_FILE RES_FILE
set -eu
le32() { local v=$1; printf "\\x$(printf %02x $((v & 255)))\\x$(printf %02x $((v >> 8 & 255)))\\x$(printf %02x $((v >> 16 & 255)))\\x$(printf %02x $((v >> 24 & 255)))"; }
size=$(stat -c %s "$1")
mkdir -p "$(dirname "$2")"
{
  for v in 0 32 $((0xFFFF)) $((0xFFFF)) 0 0 0 0 "$size" 32 $((0x0EBBFFFF)) $((0x0065FFFF)) 0 $((0x30)) 0 0; do le32 "$v"; done
  cat "$1"
  head -c $(((4 - size % 4) % 4)) /dev/zero
} >"$2"
