# Settings of the stand-ins on this machine. src/App.config (connection strings, licence server)
# names the same ports; the Grodno address, login and password go into the program's parameters.
PG_PORT=${PG_PORT:-55432}
PG_DANE=${PG_DANE:-/tmp/jk-optima-pg}
LICENCJA_PORT=${LICENCJA_PORT:-8090}
GRODNO_PORT=${GRODNO_PORT:-8091}
GRODNO_LOGIN=${GRODNO_LOGIN:-grodno}
GRODNO_HASLO=${GRODNO_HASLO:-grodno-haslo}
