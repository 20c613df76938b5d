# Sourced by start.sh, tests/run.sh and .ci/run: sets up on this machine what Windows and the
# station software give the program. MariaDB on 127.0.0.1 stands in for both MySQL servers, with
# the source database "meteo" (stubs/source.sql) and the target database "meteo_cible".
STUBS=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
export MONO_IOMAP=all ODBCSYSINI=$STUBS MONO_REGISTRY_PATH=$STUBS/registry PATH=$STUBS:$PATH
export STUBS DB_DIR=${DB_DIR:-/tmp/copiedb-mariadb} DB_PORT=${DB_PORT:-3307}
DB_USER=meteo DB_PW=meteo
PACKAGES="mono-complete xvfb xdotool x11-utils openbox wmctrl trayer mariadb-server mariadb-client unixodbc odbc-mariadb"
sql() { mariadb --no-defaults --socket="$DB_DIR/sock" -uroot "$@"; }

install_packages() {
  # Without ODBCSYSINI, so that the driver package registers itself in /etc, not in stubs/.
  apt-get update -q && env -u ODBCSYSINI DEBIAN_FRONTEND=noninteractive apt-get install -y -q $PACKAGES
}

# Without a display, uses :99, where it starts Xvfb with a window manager and a system tray if
# no X server runs there yet.
start_display() {
  [ -n "$DISPLAY" ] && return
  export DISPLAY=:99
  xdpyinfo >/dev/null 2>&1 && return
  Xvfb $DISPLAY -screen 0 1280x1024x24 >/dev/null 2>&1 &
  sleep 2
  openbox >/dev/null 2>&1 &
  trayer --edge bottom --align right --widthtype pixel --width 100 --height 24 >/dev/null 2>&1 &
  sleep 1
}

# Starts the server once, with its own data folder, and makes the user and both databases.
start_db() {
  if ! sql -e "SELECT 1" >/dev/null 2>&1; then
    mkdir -p "$DB_DIR"
    [ -d "$DB_DIR/data/mysql" ] || mariadb-install-db --no-defaults --user="$(id -un)" --datadir="$DB_DIR/data" \
      --lower-case-table-names=1 --auth-root-authentication-method=normal >"$DB_DIR/install.log" 2>&1
    mariadbd --no-defaults --user="$(id -un)" --datadir="$DB_DIR/data" --socket="$DB_DIR/sock" \
      --pid-file="$DB_DIR/pid" --log-error="$DB_DIR/error.log" --bind-address=127.0.0.1 --port="$DB_PORT" \
      --lower-case-table-names=1 --skip-name-resolve >/dev/null 2>&1 &
    for _ in $(seq 60); do sql -e "SELECT 1" >/dev/null 2>&1 && break; sleep 0.5; done
  fi
  sql -e "CREATE DATABASE IF NOT EXISTS meteo; CREATE DATABASE IF NOT EXISTS meteo_cible;
    CREATE USER IF NOT EXISTS '$DB_USER'@'%' IDENTIFIED BY '$DB_PW'; GRANT ALL ON *.* TO '$DB_USER'@'%';"
}

# Loads the source tables again and leaves the target database empty.
reset_db() {
  sql meteo < "$STUBS/source.sql"
  sql -e "DROP DATABASE IF EXISTS meteo_cible; CREATE DATABASE meteo_cible;"
}
