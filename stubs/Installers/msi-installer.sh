#!/bin/sh
# Stand-in for the Microsoft SQL Server installers that InstallSQL starts (SqlLocalDB_x64_2012.msi,
# SqlLocalDB_x86_2012.msi, sqlncli_64.msi, sqlncli_86.msi, sqlncli_64_10.msi, sqlncli_86_10.msi).
# The real packages can't be had here; the build copies this script under each of those names beside
# InstallSQL.exe. It installs nothing: it records its own name and the arguments it was started with
# in installs.log beside itself, and exits 0 as a finished install does.
dir=$(dirname "$0")
echo "$(basename "$0")$(printf ' %s' "$@")" >> "$dir/installs.log"
exit 0
