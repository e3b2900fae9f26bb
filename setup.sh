#!/usr/bin/env bash
# Installs and starts what the library needs here: Mono, Xvfb, MariaDB with the schema, and CUPS
# with the PDF printer "PDF" as the default printer (the stand-in for label and receipt printers).
# Safe to run twice.
set -e
cd "$(dirname "$0")"
need=""
for p in mono-complete xvfb xauth mariadb-server cups printer-driver-cups-pdf; do
    dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
    apt-get update -q
    DEBIAN_FRONTEND=noninteractive apt-get install -y -q $need
fi

# The code writes grArtikel and grartikel: table names must not depend on case.
printf '[mysqld]\nlower_case_table_names=1\n' > /etc/mysql/mariadb.conf.d/99-intrasell.cnf
if [ "$(mysql -N -e 'select @@lower_case_table_names' 2>/dev/null)" != "1" ]; then
    service mariadb stop >/dev/null 2>&1 || true
    service mariadb start
fi
mysql -e "CREATE DATABASE IF NOT EXISTS intrasell CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'intrasell'@'localhost' IDENTIFIED BY 'intrasell';
GRANT ALL ON intrasell.* TO 'intrasell'@'localhost';"
mysql intrasell < db/schema.sql

# Each job becomes a PDF in $HOME/PDF, named after its job id, so jobs of one title stay apart.
sed -i 's/^#\?Label .*/Label 2/' /etc/cups/cups-pdf.conf
pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 1 30); do lpstat -r >/dev/null 2>&1 && break; sleep 1; done
lpadmin -p PDF -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd -E
lpadmin -d PDF
