#!/usr/bin/env bash
# Local stand-ins for the print shop's servers, for development and tests on this machine:
# MariaDB with db/torlavo.sql and stubs/demo_data.sql (reloaded on every run), an FTP server
# (stubs/ftp.py, on pyftpdlib) on 127.0.0.1:2121 writing into $TORLAVO_FTP, and `python3 -m http.server` on
# 127.0.0.1:8000 serving placeholder download files from $TORLAVO_WWW. Safe to run again.
set -e
cd "$(dirname "$0")/.."
FTP_DIR=${TORLAVO_FTP:-/tmp/torlavo-ftp}
WWW_DIR=${TORLAVO_WWW:-/tmp/torlavo-www}

escucha() { (exec 3<>/dev/tcp/127.0.0.1/"$1") 2>/dev/null; }
espera() { for _ in $(seq 60); do escucha "$1" && return 0; sleep 0.5; done; echo "port $1 did not open" >&2; return 1; }

if ! escucha 3306; then
  (service mariadb start || service mysql start) >/dev/null 2>&1 || (mysqld_safe >/dev/null 2>&1 &)
  espera 3306
fi
mysql -u root <<SQL
DROP DATABASE IF EXISTS torlavo;
CREATE USER IF NOT EXISTS 'torlavo'@'localhost' IDENTIFIED BY 'torlavo';
CREATE USER IF NOT EXISTS 'torlavo'@'127.0.0.1' IDENTIFIED BY 'torlavo';
GRANT ALL ON torlavo.* TO 'torlavo'@'localhost';
GRANT ALL ON torlavo.* TO 'torlavo'@'127.0.0.1';
SQL
mysql -u root < db/torlavo.sql
mysql -u root < stubs/demo_data.sql

mkdir -p "$FTP_DIR"
if ! escucha 2121; then
  nohup /usr/bin/python3 stubs/ftp.py "$FTP_DIR" torlavo torlavo >/tmp/torlavo-ftp.log 2>&1 &
  espera 2121
fi

mkdir -p "$WWW_DIR/soft" "$WWW_DIR/panel/precios"
echo "placeholder installer" > "$WWW_DIR/soft/torlavo_setup.exe"
printf '%%PDF-1.1\n%% placeholder price list\n%%%%EOF\n' > "$WWW_DIR/panel/precios/lista.pdf"
if ! escucha 8000; then
  nohup /usr/bin/python3 -m http.server 8000 --bind 127.0.0.1 --directory "$WWW_DIR" >/tmp/torlavo-www.log 2>&1 &
  espera 8000
fi
echo "servicios listos: mariadb 3306, ftp 2121 ($FTP_DIR), http 8000 ($WWW_DIR)"
