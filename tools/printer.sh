# The printer of the programs, standing in for a CUPS print server (stubs/Cups, which cannot be
# had here): it starts stubs/Cups/bin/CupsStandin.exe on 127.0.0.1:${FKHB_CUPS_PORT:-6310} when
# nothing answers there (log: .run/cups.log) and exports CUPS_SERVER, so that the programs started
# afterwards find the installed printer MiteRioPrinter. start.sh sources it; build-and-test.sh only
# runs it (the tests that print point libcups at it themselves, tests/LG83/PrinterStandin.vb).
_fkhb_root="$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)"
_fkhb_port="${FKHB_CUPS_PORT:-6310}"
[ -f "$_fkhb_root/stubs/Cups/bin/CupsStandin.exe" ] || dotnet build "$_fkhb_root/stubs/Cups/CupsStandin.csproj" -nologo -v:q -clp:ErrorsOnly
if ! (exec 3<>"/dev/tcp/127.0.0.1/$_fkhb_port") 2>/dev/null; then
  mkdir -p "$_fkhb_root/.run"
  setsid nohup mono "$_fkhb_root/stubs/Cups/bin/CupsStandin.exe" "$_fkhb_port" >"$_fkhb_root/.run/cups.log" 2>&1 < /dev/null &
  for _ in $(seq 1 50); do (exec 3<>"/dev/tcp/127.0.0.1/$_fkhb_port") 2>/dev/null && break; sleep 0.1; done
fi
export CUPS_SERVER="127.0.0.1:$_fkhb_port"
