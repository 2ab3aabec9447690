#!/usr/bin/env bash
# Starts one program of this build under Mono:
#   ./run.sh clube     the main program (login: admin / admin)
#   ./run.sh consumo   the same program as the point of sale (argument -con)
#   ./run.sh online    the online access server (ClubeNet_SOnline_Agente.exe 1)
#   ./run.sh tarefas   the task service (GerTarefas under mono-service)
# PostgreSQL is started; role and database clube are made from database/clube.sql when missing; the solution is
# built when a source is newer than the program; conexao_db.ini is copied beside the program.
set -euo pipefail
cd "$(dirname "$0")"
qual=${1:-clube}

pg_ctlcluster 15 main start >/dev/null 2>&1 || true
if [ "$(su postgres -c "psql -tAc \"select 1 from pg_roles where rolname = 'clube'\"")" != 1 ]; then
  su postgres -c "psql -q -c \"create role clube login password 'clube' createdb\""
fi
if [ "$(su postgres -c "psql -tAc \"select 1 from pg_database where datname = 'clube'\"")" != 1 ]; then
  su postgres -c "psql -q -c 'create database clube owner clube'"
  PGPASSWORD=clube psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U clube -d clube -f database/clube.sql >/dev/null
fi

pasta=GalneliaClubeWinforms/src/bin/Debug
if [ ! -f "$pasta/GalneliaClubeWinforms.exe" ] || [ -n "$(find . \( -name bin -o -name obj \) -prune -o \
     \( -name '*.vb' -o -name '*.vbproj' -o -name '*.resx' \) -newer "$pasta/GalneliaClubeWinforms.exe" -print -quit)" ]; then
  dotnet build GalneliaClube.sln -nologo -v q -clp:ErrorsOnly
fi
cp database/conexao_db.ini "$pasta/"
export MONO_IOMAP=all
# the culture the code expects (dd/MM/yyyy dates, decimal comma): Mono takes it from LANG
unset LC_ALL
export LANG=pt_BR.UTF-8

case "$qual" in
  clube)   exec mono "$pasta/GalneliaClubeWinforms.exe" ;;
  consumo) exec mono "$pasta/GalneliaClubeWinforms.exe" -con ;;
  online)  exec mono "$pasta/ClubeNet_SOnline_Agente.exe" 1 ;;
  tarefas)
    servico=GalneliaClubeNetGerTarefas/src/bin/Debug/GalneliaClubeNetGerTarefas.exe
    cp database/conexao_db.ini "$(dirname "$servico")/"
    # the short date format Windows always has, read by the service
    chave="/etc/mono/registry/Users/.default/control panel/international"
    if [ ! -f "$chave/values.xml" ]; then
      mkdir -p "$chave"
      printf '<values>\n<value name="sShortDate"\ntype="string">dd/MM/yyyy</value>\n</values>\n' > "$chave/values.xml"
    fi
    exec mono-service --no-daemon -l:/tmp/GalneliaClubeNetGerTarefas.lock "$servico" ;;
  *)
    echo "uso: ./run.sh clube|consumo|online|tarefas" >&2
    exit 2 ;;
esac
