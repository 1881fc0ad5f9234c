#!/usr/bin/env bash
# Wraps a text file into a Win32 .res file: an empty entry, then the text as resource type 101, id 101.
set -euo pipefail
size=$(stat -c %s "$1")
dword() { local v=$1; printf "\\$(printf %03o $((v & 255)))\\$(printf %03o $((v >> 8 & 255)))\\$(printf %03o $((v >> 16 & 255)))\\$(printf %03o $((v >> 24 & 255)))"; }
{
  dword 0; dword 32; dword 0xFFFF; dword 0xFFFF; dword 0; dword 0; dword 0; dword 0
  dword "$size"; dword 32; dword 0x65FFFF; dword 0x65FFFF; dword 0; dword 0x30; dword 0; dword 0
  cat "$1"
  head -c $(((4 - size % 4) % 4)) /dev/zero
} > "$2"
