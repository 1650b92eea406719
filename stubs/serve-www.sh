#!/bin/sh
# Stand-in for the vendor's web servers the program reads from: the 3D model server
# (http://downloads.example/valtelix/models3d/..., Models3DSingle.vb, frmDownload.vb), the version
# check (http://mediabase.lens-shop.example/valtelix/version_info/valtelix_versioninfo.txt,
# VersionCheck.vb) and the download page it offers (http://www.lensmaker.example/...). The hosts'
# URL paths do not overlap, so one document root, stubs/www, serves them all.
# It points those host names at 127.0.0.1 in /etc/hosts (when missing), refreshes the placeholder
# model archives from src/Data (www-models.py) and serves stubs/www on port 80 with Python's static
# file server until stopped. Run as root: stubs/serve-www.sh &
set -e
here=$(cd "$(dirname "$0")" && pwd)
for host in downloads.example mediabase.lens-shop.example www.lensmaker.example; do
    awk -v h="$host" '$1 == "127.0.0.1" { for (i = 2; i <= NF; i++) if ($i == h) found = 1 }
                      END { exit !found }' /etc/hosts || echo "127.0.0.1 $host" >> /etc/hosts
done
python3 "$here/www-models.py"
exec python3 -m http.server 80 --bind 127.0.0.1 --directory "$here/www"
