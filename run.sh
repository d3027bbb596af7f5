#!/usr/bin/env bash
# Builds the program with its stand-ins and starts what it needs on this machine (MariaDB and the
# SQL Server stand-in of stubs/SqlServer), then:
#   bash run.sh test    runs the tests (xunit under Mono and Xvfb) and prints "N passed, N failed";
#                       arguments after "test" go to the xunit runner (e.g. -class seguros.Tests.BaseDados)
#   bash run.sh start   starts the program (under Xvfb when there is no display; help opens in xchm
#                       when it is installed)
# Setting: SA_PASSWORD, the password the "sa" login gets when it is first created (default: the one
# the server wizard offers for a quick demonstration database).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all TEMP="${TEMP:-/tmp}"
SA_PASSWORD="${SA_PASSWORD:-quaritix}"

mariadb_up() {
    local cnf=/etc/mysql/mariadb.conf.d/90-seguros.cnf
    if [ ! -f "$cnf" ]; then
        printf '[mysqld]\nlower_case_table_names=1\ncharacter-set-server=utf8mb4\ncollation-server=utf8mb4_general_ci\n' > "$cnf"
        service mariadb stop >/dev/null 2>&1 || true
    fi
    mariadb -e 'SELECT 1' >/dev/null 2>&1 || service mariadb start >/dev/null
    for h in localhost 127.0.0.1 %; do
        mariadb -e "CREATE USER IF NOT EXISTS 'sa'@'$h' IDENTIFIED BY '$SA_PASSWORD'; GRANT ALL ON *.* TO 'sa'@'$h' WITH GRANT OPTION;"
    done
}

sqlserver_up() {
    local port
    port=$(sed -n 's/.*key="Porta" value="\([0-9]*\)".*/\1/p' stubs/SqlServer/App.config)
    (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null && return 0
    nohup mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe > "$TEMP/sqlserver.log" 2>&1 &
    for _ in $(seq 50); do
        (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null && return 0
        sleep 0.2
    done
    echo "the SQL Server stand-in did not start; see $TEMP/sqlserver.log" >&2
    return 1
}

case "${1:-}" in
    test)
        dotnet build stubs/SqlServer -nologo -v q -clp:ErrorsOnly
        dotnet build tests -nologo -v q -clp:ErrorsOnly
        mariadb_up
        sqlserver_up
        cd tests/bin/Debug/net48
        # The tests keep the program's settings in a registry of their own, not the machine's, and
        # start with a home of their own (Mono's dialogs remember their last folder under ~/.mono).
        export MONO_REGISTRY_PATH="${MONO_REGISTRY_PATH:-$PWD/registo}"
        rm -rf casa && mkdir casa
        # The runner sits beside the program, whose Application.StartupPath holds script/ and relatorios/.
        cp "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.* .
        rc=0
        HOME="$PWD/casa" xvfb-run -a mono xunit.console.exe Tests.dll -parallel none -noshadow -xml resultado.xml "${@:2}" || rc=$?
        python3 -c "import xml.etree.ElementTree as E;a=E.parse('resultado.xml').getroot().find('assembly');print('%s passed, %d failed'%(a.get('passed'),int(a.get('failed'))+int(a.get('errors'))))"
        exit $rc
        ;;
    start)
        dotnet build stubs/SqlServer -nologo -v q -clp:ErrorsOnly
        dotnet build src -nologo -v q -clp:ErrorsOnly
        mariadb_up
        sqlserver_up
        if [ -z "${DISPLAY:-}" ]; then
            Xvfb :90 -screen 0 1280x1024x24 >/dev/null 2>&1 &
            export DISPLAY=:90
            sleep 1
        fi
        # Ajuda > Tópicos: Mono's Help.ShowHelp runs $MONO_HELP_VIEWER with the help file.
        if [ -z "${MONO_HELP_VIEWER:-}" ] && command -v xchm >/dev/null; then export MONO_HELP_VIEWER=xchm; fi
        cd src/bin/Debug/net48
        exec mono seguros.exe
        ;;
    *)
        echo "usage: bash run.sh test|start" >&2
        exit 2
        ;;
esac
