#!/bin/sh
# Installs Debian's MariaDB, Apache and PHP, which the server stand-ins hand on to, and lays the
# bundle out under the shared data path: templates, server stand-ins and web pages. Creates the
# MariaDB data folder and loads the schema the first time. Run it as root.
set -e
cd "$(dirname "$0")/.."
DEBIAN_FRONTEND=noninteractive apt-get install -y -q mariadb-server apache2 libapache2-mod-php php-mysql
dest="/usr/share/Church Software/Church Info"
mkdir -p "$dest/apache2/logs"
cp -r "src/Church Info/." "stubs/Church Info/." "$dest/"
if [ ! -d "$dest/mysql/data" ]; then
    # mariadb-install-db takes no path with spaces, so the data folder is made aside, then moved.
    data=$(mktemp -d)/data
    chmod 755 "$(dirname "$data")"
    mariadb-install-db --user=mysql --datadir="$data" --auth-root-authentication-method=normal >/dev/null
    mariadbd --no-defaults --bootstrap --user=mysql --datadir="$data" < stubs/churchinfo.sql
    mv "$data" "$dest/mysql/data"
    rmdir "$(dirname "$data")"
    install -d -o mysql "$dest/mysql/run"
fi
