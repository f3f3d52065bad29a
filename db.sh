#!/bin/bash
# Serveur MariaDB prive de Projects Monitor (dossier .db/ du depot, 127.0.0.1:3306).
# Usage : ./db.sh start | stop | sql [arguments du client mariadb]
cd "$(dirname "$0")" || exit 1
D=$PWD/.db
SQL() { mariadb --no-defaults --default-character-set=utf8mb4 --socket="$D/sock" -uroot "$@"; }

case "$1" in
start)
  if [ -f "$D/pid" ] && kill -0 "$(cat "$D/pid")" 2>/dev/null; then
    echo "Serveur deja demarre (pid $(cat "$D/pid"))."; exit 0
  fi
  if [ ! -d "$D/mysql" ]; then
    mkdir -p "$D"
    mariadb-install-db --datadir="$D" --auth-root-authentication-method=normal >"$D/install.log" 2>&1 ||
      { cat "$D/install.log"; exit 1; }
  fi
  mariadbd --datadir="$D" --socket="$D/sock" --port=3306 --bind-address=127.0.0.1 \
    --user=root --pid-file="$D/pid" --log-error="$D/error.log" </dev/null >/dev/null 2>&1 &
  for i in $(seq 60); do
    SQL -e "SELECT 1" >/dev/null 2>&1 && break
    kill -0 $! 2>/dev/null || { tail -5 "$D/error.log"; exit 1; }
    sleep 0.5
  done
  if [ -z "$(SQL -N -e "SHOW DATABASES LIKE 'pm'")" ]; then
    SQL -e "CREATE DATABASE pm CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci" &&
      SQL pm <src/schema.sql || exit 1
  fi
  # Base de licence (table laissee vide) et compte du programme
  SQL <<'EOF' || exit 1
CREATE DATABASE IF NOT EXISTS masterdatabase CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
CREATE TABLE IF NOT EXISTS masterdatabase.checkdata (
  data_index INT UNSIGNED NOT NULL AUTO_INCREMENT,
  data_code VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (data_index)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_general_ci;
CREATE USER IF NOT EXISTS 'pm'@'localhost' IDENTIFIED BY 'pm';
CREATE USER IF NOT EXISTS 'pm'@'127.0.0.1' IDENTIFIED BY 'pm';
GRANT ALL ON `pm%`.* TO 'pm'@'localhost', 'pm'@'127.0.0.1';
GRANT SELECT ON masterdatabase.* TO 'pm'@'localhost', 'pm'@'127.0.0.1';
EOF
  echo "Serveur demarre. Parametres de connexion : serveur 127.0.0.1, login pm, mot de passe pm, base pm."
  ;;
stop)
  [ -f "$D/pid" ] && kill "$(cat "$D/pid")" 2>/dev/null || { echo "Serveur non demarre."; exit 0; }
  while [ -f "$D/pid" ]; do sleep 0.5; done
  echo "Serveur arrete."
  ;;
sql)
  shift; SQL "$@"
  ;;
*)
  echo "Usage : $0 start | stop | sql [arguments]"; exit 1
  ;;
esac
