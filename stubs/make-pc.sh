#!/bin/sh
# Stand-in PCs for stubs/WindowsHost: makes PC N, the link /N to ${PCPM_STATE:-/tmp/pcpm}/pcs/N with its
# disk C$ and its registry REGISTRY (a key is a folder, a value a file holding its text).
# usage: make-pc.sh N [-o ProductName] [-s CSDVersion] [-n serial] [-p profile]... [-l profile]... [-b folder]...
#        make-pc.sh -d N     removes PC N
#   -o  ProductName, default "Microsoft Windows XP Professional". XP, 2000 and 2003 keep profiles in
#       C$\DOCUMENTS AND SETTINGS (with My Documents), the others in C$\USERS (with Documents).
#       Mono does not fold letter case, so folders are named in the case the code asks for them:
#       profile paths upper-cased as the scan stores them, and NTUser.dat.
#   -s  CSDVersion, default "Service Pack 2"; -s "" writes none.   -n  BIOS serial, default SN-N.
#   -p  user[:sid[:guid[:central]]] adds a profile: ProfileList\<sid> (ProfileImagePath C:\...\user, Guid,
#       CentralProfile when given), ProfileGuid\<guid> (SidString) and its folder with NTUSER.DAT and
#       two files. sid defaults to a domain SID, guid to a new {guid}; user:sid: (empty guid) is a local user.
#   -l  the same, logged on: HKEY_USERS\<sid> as well.     -b  a profile folder with no registry entry.
N=$1
[ "$N" = -d ] && N=$2
case "$N" in ""|-*|*/*|.|..) sed -n '4,5p' "$0" >&2; exit 2 ;; esac
PC=${PCPM_STATE:-/tmp/pcpm}/pcs/$N
[ -L "/$N" ] && rm "/$N"
rm -rf "$PC"
# Ping reaches a PC by its name: each stand-in PC answers on this machine.
sed -i "/^127\.0\.0\.1 $N\$/d" /etc/hosts
[ "$1" = -d ] && exit 0
echo "127.0.0.1 $N" >> /etc/hosts
shift
OS="Microsoft Windows XP Professional" SP="Service Pack 2" USERDIRS= SN="SN-$N" PROFILES= FOLDERS=
while getopts o:s:n:p:l:b: opt; do
    case $opt in
        o) OS=$OPTARG ;; s) SP=$OPTARG ;; n) SN=$OPTARG ;;
        p|l) PROFILES="$PROFILES$opt:$OPTARG
" ;;
        b) FOLDERS="$FOLDERS$OPTARG
" ;;
        *) exit 2 ;;
    esac
done
case "$OS" in
    *XP*|*2000*|*2003*) HOME_DIR="DOCUMENTS AND SETTINGS" DOCS="My Documents" EXTRA="DEFAULT USER:ALL USERS" ;;
    *) HOME_DIR=USERS DOCS=Documents EXTRA="DEFAULT:PUBLIC"
       USERDIRS="Contacts:Downloads:Favorites:Links:Music:Pictures:Saved Games:Searches:Videos" ;;
esac
HKLM=$PC/REGISTRY/HKEY_LOCAL_MACHINE
CV=$HKLM/SOFTWARE/Microsoft/Windows\ NT/CurrentVersion
val() { mkdir -p "$1" && printf '%s' "$3" > "$1/$2"; }
folder() { mkdir -p "$1/Desktop" "$1/$DOCS" && (IFS=:; for d in $USERDIRS; do mkdir -p "$1/$d"; done) && printf 'NTUSER' > "$1/NTUser.dat" &&
    printf 'notes\r\n' > "$1/Desktop/notes.txt" && head -c 4096 /dev/zero > "$1/$DOCS/report.doc"; }

mkdir -p "$CV/ProfileList" "$CV/ProfileGuid" "$PC/REGISTRY/HKEY_USERS/.DEFAULT" "$PC/REGISTRY/HKEY_USERS/S-1-5-18"
IFS=: ; for d in $EXTRA; do mkdir -p "$PC/C\$/$HOME_DIR/$d"; done; unset IFS
val "$CV" ProductName "$OS"
[ -n "$SP" ] && val "$CV" CSDVersion "$SP"
val "$HKLM/HARDWARE/DESCRIPTION/System/BIOS" SystemSerialNumber "$SN"
n=1000
printf '%s' "$PROFILES" | while read -r line; do
    IFS=: read -r kind user sid guid central <<EOF
$line
EOF
    n=$((n + 1))
    user=$(printf '%s' "$user" | tr a-z A-Z)
    [ -n "$sid" ] || sid=S-1-5-21-1004336348-1177238915-682003330-$n
    case "$line" in *:*:*:*) ;; *) guid={$(cat /proc/sys/kernel/random/uuid)} ;; esac
    val "$CV/ProfileList/$sid" ProfileImagePath "C:\\$HOME_DIR\\$user"
    [ -n "$central" ] && val "$CV/ProfileList/$sid" CentralProfile "$central"
    [ -n "$guid" ] && val "$CV/ProfileList/$sid" Guid "$guid" && val "$CV/ProfileGuid/$guid" SidString "$sid"
    [ "$kind" = l ] && mkdir -p "$PC/REGISTRY/HKEY_USERS/$sid" "$PC/REGISTRY/HKEY_USERS/${sid}_Classes"
    folder "$PC/C\$/$HOME_DIR/$user"
done
printf '%s' "$FOLDERS" | tr a-z A-Z | while read -r f; do folder "$PC/C\$/$HOME_DIR/$f"; done
ln -sT "$PC" "/$N"
