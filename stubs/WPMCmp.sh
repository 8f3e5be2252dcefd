#!/bin/sh
# Stand-in for WPMCmp.mne, the 7-Zip console program (7z.exe) that the product ships beside the
# exe under another name; the build ships this same file as WPMCmp.sup too, the 7z.dll it needs
# beside it, which is never run. Both parts copy the pair to 7z.exe/7z.dll before running it:
#   ProfBU  (005): "<tmp>\7z.exe" a -t7z "<repository>\<B>.wpm" "\\PC\C$\<profile path>"
#   ProfRes (012): "<BASEPATH>\7z.exe" x -o"<BASEPATH>" "<BASEPATH>\<B>.7z" -y
# It hands the command on to Debian's p7zip (7z), with Windows paths mapped the way Mono maps
# them: \\PC\C$\x becomes /PC/C$/x and every other backslash a slash.

map() {
    printf '%s\n' "$1" | sed -e 's#\\#/#g' -e 's#^//*#/#'
}

n=$#
for a in "$@"; do
    case "$a" in
        -o*) a="-o$(map "${a#-o}")" ;;
        -*) ;;
        *) a="$(map "$a")" ;;
    esac
    set -- "$@" "$a"
done
shift "$n"
exec 7z "$@"
