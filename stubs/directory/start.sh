#!/bin/bash
# Stand-in for Active Directory: starts OpenLDAP's slapd on 127.0.0.1:389 with the AD schema
# (ad.schema) and, on a new state folder, the seed (seed.ldif); does nothing if it already answers.
# Config and data live in ${PCPM_STATE:-/tmp/pcpm}/slapd: remove that folder to reseed.
# Sourced (. stubs/directory/start.sh), it also leaves the domain's environment set for the code.
export USERDNSDOMAIN=PCPM.TEST USERDOMAIN=PCPM

pcpm_directory_start() {
    local dir state n=0
    dir=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
    state=${PCPM_STATE:-/tmp/pcpm}/slapd
    # The code binds to "LDAP://PCPM.TEST" as on Windows, where DNS names the domain controllers,
    # and to "LDAP://DC=PCPM,DC=TEST", which Windows sends to a domain controller of the domain
    # and Mono reads as a server named "DC=PCPM,DC=TEST": both names lead here.
    grep -qi '[[:space:]]PCPM\.TEST\([[:space:]]\|$\)' /etc/hosts || echo "127.0.0.1 PCPM.TEST" >> /etc/hosts
    grep -qi '[[:space:]]DC=PCPM,DC=TEST\([[:space:]]\|$\)' /etc/hosts || echo "127.0.0.1 DC=PCPM,DC=TEST" >> /etc/hosts
    ldapsearch -x -H ldap://127.0.0.1:389 -b DC=PCPM,DC=TEST -s base >/dev/null 2>&1 && return 0
    mkdir -p "$state/data"
    # defaultsearchbase: "LDAP://PCPM.TEST" gives no DN, so the search comes with an empty base,
    # which AD takes as the domain.
    cat > "$state/slapd.conf" <<CONF
include $dir/ad.schema
pidfile $state/slapd.pid
modulepath /usr/lib/ldap
moduleload back_mdb
allow update_anon
defaultsearchbase "DC=PCPM,DC=TEST"
access to * by * write
database mdb
suffix "DC=PCPM,DC=TEST"
directory $state/data
maxsize 10485760
CONF
    [ -f "$state/data/data.mdb" ] || slapadd -q -f "$state/slapd.conf" -l "$dir/seed.ldif" || return 1
    slapd -f "$state/slapd.conf" -h "ldap://127.0.0.1:389/" || return 1
    until ldapsearch -x -H ldap://127.0.0.1:389 -b DC=PCPM,DC=TEST -s base >/dev/null 2>&1; do
        n=$((n + 1)); [ $n -gt 50 ] && { echo "slapd does not answer" >&2; return 1; }
        sleep 0.2
    done
}
pcpm_directory_start
