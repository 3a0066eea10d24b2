#!/usr/bin/env bash
# Stand-in for the company's SQL Server: installs and starts MariaDB on 127.0.0.1 when needed,
# creates the database (erpco, or the name given) and the user erp (password erp) that the
# start's settings name, and loads the schema from src/schema.sql.
set -e
db=${1:-erpco}
command -v mariadbd >/dev/null || { apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q mariadb-server; }
if ! mysqladmin ping --silent >/dev/null 2>&1; then
  mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
  # mariadbd itself, not mysqld_safe: that pipes the server's output to logger, which fails without syslog.
  (setsid mariadbd --user=mysql --bind-address=127.0.0.1 >/tmp/mariadb.log 2>&1 &)
  for i in $(seq 60); do mysqladmin ping --silent >/dev/null 2>&1 && break; sleep 1; done
  mysqladmin ping --silent >/dev/null 2>&1 || { tail -n 20 /tmp/mariadb.log; exit 1; }
fi
mysql -e "create database if not exists $db; create user if not exists 'erp'@'127.0.0.1' identified by 'erp';
  grant all on $db.* to 'erp'@'127.0.0.1';"
mysql "$db" < "$(dirname "$0")/../src/schema.sql"
