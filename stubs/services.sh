#!/usr/bin/env bash
# Services for SK5112 on this machine (stand-ins for the shop's Oracle server and tag printer):
# - MariaDB on localhost:3306 with database SK5112, user sk5112/sk5112, tables from db/schema.sql
#   (the OracleClient stand-in in stubs/OracleClient talks to it in sql_mode=ORACLE);
# - CUPS with the cups-pdf printer "PDF" as the default printer (a printed tag becomes a PDF under ~/PDF).
# Run as root; safe to run again.
set -e
top=$(cd "$(dirname "$0")/.." && pwd)

# --- MariaDB ---
if ! mysqladmin ping --silent 2>/dev/null; then
    mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
    (mysqld_safe --user=mysql >/tmp/sk5112-mysqld.log 2>&1 &)
    for i in $(seq 1 60); do mysqladmin ping --silent 2>/dev/null && break; sleep 1; done
fi
mysql -u root <<SQL
CREATE DATABASE IF NOT EXISTS SK5112 CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'sk5112'@'localhost' IDENTIFIED BY 'sk5112';
CREATE USER IF NOT EXISTS 'sk5112'@'127.0.0.1' IDENTIFIED BY 'sk5112';
GRANT ALL ON SK5112.* TO 'sk5112'@'localhost';
GRANT ALL ON SK5112.* TO 'sk5112'@'127.0.0.1';
SQL
if [ "$(mysql -u root -N -e "SELECT COUNT(*) FROM information_schema.tables WHERE table_schema='SK5112'")" = 0 ]; then
    mysql -u root --default-character-set=utf8mb4 SK5112 < "$top/db/schema.sql"
fi

# --- CUPS with the cups-pdf printer ---
if ! lpstat -r 2>/dev/null | grep -q "is running"; then
    (cupsd >/dev/null 2>&1 || /usr/sbin/cupsd)
    for i in $(seq 1 30); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 1; done
fi
if ! lpstat -p PDF >/dev/null 2>&1; then
    lpadmin -p PDF -v cups-pdf:/ -E -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null \
        || lpadmin -p PDF -v cups-pdf:/ -E -m everywhere 2>/dev/null \
        || lpadmin -p PDF -v cups-pdf:/ -E
fi
cupsenable PDF; cupsaccept PDF; lpadmin -d PDF
echo "services: MariaDB and CUPS (PDF) are running"
