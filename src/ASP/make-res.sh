#!/usr/bin/env bash
# Turns the page's string resource text into the Win32 .res that the compiler embeds in App.dll:
# an empty entry, then the text as resource type 0xEBB, name 101, where Mono's page class reads it.
set -e
in=$1 out=$2
size=$(wc -c < "$in")
[ "$size" -eq 65435 ] || { echo "$in: error: must be exactly 65435 bytes, is $size" >&2; exit 1; }
u32() { printf "\\$(printf %o $(($1 & 255)))\\$(printf %o $(($1 >> 8 & 255)))\\$(printf %o $(($1 >> 16 & 255)))\\$(printf %o $(($1 >> 24)))"; }
zeros() { head -c "$1" /dev/zero; }
{
    u32 0; u32 32; printf '\377\377\0\0\377\377\0\0'; zeros 16
    u32 "$size"; u32 32; printf '\377\377\273\016\377\377\145\0'; u32 0; printf '\060\0\0\0'; u32 0; u32 0
    cat "$in"
    zeros $(( (4 - size % 4) % 4 ))
} > "$out"
