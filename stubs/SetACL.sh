#!/bin/sh
# Stand-in for SetACL.exe, which the product ships beside the exe to set a file's owner
# (-actn setowner) and access entries (-actn ace) through Windows access lists, which the stand-in
# PCs' folders do not have: it records each start's arguments, one line per start, in
# ${PCPM_STATE:-/tmp/pcpm}/SetACL.exe.log.
mkdir -p "${PCPM_STATE:-/tmp/pcpm}"
printf '%s\n' "$*" >> "${PCPM_STATE:-/tmp/pcpm}/SetACL.exe.log"
