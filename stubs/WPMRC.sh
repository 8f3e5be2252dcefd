#!/usr/bin/env bash
# Stand-in for WPMRC.xpd, the robocopy console program that the product ships beside the exe under
# another name. The profile scan (001) and the profile delete (011) copy it to tmp\Robocopy.exe and
# run it in list mode only, to learn which files a profile holds:
#   Robocopy.exe "\\PC\C$\<profile>" "<StartupPath>" /E /R:1 /W:1 /XJ /XD "Temporary Internet Files" /L /V /FP /LOG:"<log>"
# The Shell stand-in hands it the paths mapped as Mono maps them (\\PC\C$\x as /PC/C$/x). Like
# robocopy /L /V /FP it copies nothing and writes to the log a "New Dir" line per folder and a
# "New File" line per file, with its size and full path, the path spelt as the code reads it back
# (/PC/C$/x as \\PC\C$\x). /E descends into subfolders; folders named after /XD and links (/XJ) are
# left out. A source it cannot read gives robocopy's error lines, ending "ERROR: RETRY LIMIT
# EXCEEDED.". Exit code as robocopy's: 0 nothing to copy, 1 files listed, 16 the source failed.
shopt -s dotglob nullglob
src= dest= log=/dev/stdout recurse= xd=()
while [ $# -gt 0 ]; do
    case "${1^^}" in
        /LOG:*) log=${1:5} ;;
        /E) recurse=1 ;;
        /XD) while [ $# -gt 1 ] && [[ "$2" != /* ]]; do xd+=("${2,,}"); shift; done ;;
        /*/*|[!/]*) if [ -z "$src" ]; then src=${1%/}; else dest=$1; fi ;;
    esac
    shift
done

unc() {
    printf '%s' "$1" | sed -e 's#^/#\\\\#' -e 's#/#\\#g'
}

list() {
    local f n=0 x
    for f in "$1"/*; do [ -f "$f" ] && [ ! -L "$f" ] && n=$((n + 1)); done
    printf '\t  New Dir  %8d\t%s\\\n' "$n" "$(unc "$1")"
    for f in "$1"/*; do
        [ -f "$f" ] && [ ! -L "$f" ] && printf '\t    New File  \t\t%8d\t%s\n' "$(stat -c %s "$f")" "$(unc "$f")" && found=1
    done
    [ -n "$recurse" ] || return 0
    for f in "$1"/*; do
        [ -d "$f" ] && [ ! -L "$f" ] || continue
        for x in "${xd[@]}"; do [ "$x" = "$(basename "${f,,}")" ] && continue 2; done
        list "$f"
    done
}

found=
{
    printf '   Source : %s\\\n     Dest : %s\n\n' "$(unc "$src")" "$dest"
    if [ -d "$src" ] && [ -r "$src" ]; then
        list "$src"
    else
        printf '%s ERROR 2 (0x00000002) Accessing Source Directory %s\\\n' "$(date '+%Y/%m/%d %H:%M:%S')" "$(unc "$src")"
        printf 'The system cannot find the file specified.\n\nERROR: RETRY LIMIT EXCEEDED.\n'
        exit 16
    fi
} > "$log"
[ -n "$found" ] && exit 1
exit 0
