#!/bin/sh
# Stand-in for WPMLnk.mne, linkd.exe (makes a junction: a folder that leads to another folder)
# shipped beside the exe under another name. The restore part copies it to LinkD.exe and runs
#   "<StartupPath>\LinkD.exe" "\\PC\C$\Users\bob\Application Data" "C:\Users\bob\AppData\Roaming"
# Shell hands the junction over as /PC/C$/Users/bob/Application Data and the target, a path on the
# PC's own disk, as /Users/bob/AppData/Roaming: the target is put back under the junction's own
# /PC/C$, and the junction is a symbolic link to it, relative so that it holds wherever the PC's
# folder is. As linkd, an empty folder in the junction's place is replaced.
link=$1
disk=$(printf '%s' "$link" | sed -n 's#^\(/[^/]*/[A-Za-z]\$\)/.*#\1#p')
target=$disk$2
[ -d "$link" ] && [ ! -L "$link" ] && rmdir "$link" 2>/dev/null
if [ -e "$link" ] || [ -L "$link" ]; then
    echo "Error creating link: The directory is not empty." >&2
    exit 1
fi
ln -s "$(realpath -m --relative-to="$(dirname "$link")" "$target")" "$link" || exit 1
echo "Link created at: $link"
