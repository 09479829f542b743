# Runtime setup for the programs and `dotnet test` under Mono (DESIGN.md "Running here").
# Source it from the repo root:  . ./env.sh
# Builds stubs/WinPaths/libwinpaths.so (the stand-in for Windows drive paths) when missing or
# older than its source, lays out the run folder ($WINDRIVES, default ./run; drive C: is
# run/c) from the install tree install/c (files the program changed since are kept) and, after
# the build, with the installed programs and the New database template (Backups\NewDB.bak), seeds
# Mono's registry from install/registry/*.reg (values already there are kept;
# REGSEED_FORCE=1 overwrites), and exports MONO_IOMAP, WINDRIVES and LD_PRELOAD.
_wp_root=$(cd "$(dirname "${BASH_SOURCE:-./env.sh}")" && pwd)
_wp_dir=$_wp_root/stubs/WinPaths
WINDRIVES=${WINDRIVES:-$_wp_root/run}
mkdir -p "$WINDRIVES/c" && WINDRIVES=$(cd "$WINDRIVES" && pwd)
if [ ! -f "$_wp_dir/libwinpaths.so" ] || [ "$_wp_dir/winpaths.c" -nt "$_wp_dir/libwinpaths.so" ]; then
    gcc -shared -fPIC -O2 -o "$_wp_dir/libwinpaths.so" "$_wp_dir/winpaths.c" -ldl ||
        { echo "env.sh: building libwinpaths.so failed" >&2; return 1 2>/dev/null || exit 1; }
fi
(cd "$_wp_root/install/c" &&
    find . -type d -print0 | (cd "$WINDRIVES/c" && xargs -0 mkdir -p) &&
    find . -type f ! -name .keep -print0 | xargs -0 -r cp -u -p --parents -t "$WINDRIVES/c") ||
    { echo "env.sh: copying install/c failed" >&2; return 1 2>/dev/null || exit 1; }
# The AutoCAD stand-in and the job status plug-in where the registry names them (after the build).
_wp_acad=$_wp_root/stubs/AutoCAD/acad/bin/Debug/net48
if [ -d "$_wp_acad" ]; then
    mkdir -p "$WINDRIVES/c/Program Files/Autodesk/AutoCAD" && cp -u -p "$_wp_acad"/* "$WINDRIVES/c/Program Files/Autodesk/AutoCAD/"
    cp -u -p "$_wp_root/011_AutoCAD2008Exposer/src/bin/Debug/net48/AutoCAD2008Exposer.dll" "$WINDRIVES/c/Router-SELTEVIA/Automation/bin/" 2>/dev/null || true
fi
# An installed seat's programs in C:\Router-SELTEVIA (after the build): 027's File > Database Maintenance starts
# C:\Router-SELTEVIA\DbMaint.exe /r, and DbMaint starts SelleNex.exe beside it again when it closes.
for _wp_bin in 027_SelleNex 039_DbMaint; do
    [ -d "$_wp_root/$_wp_bin/src/bin/Debug/net48" ] && cp -u -p -r "$_wp_root/$_wp_bin/src/bin/Debug/net48"/. "$WINDRIVES/c/Router-SELTEVIA/"
done
# The template 013's New database restores (Backups\NewDB.bak, logical files NewDB_data and NewDB_log): the install
# scripts run by the SQL Server stand-in on a scratch data folder and backed up in its form; made again when they change.
_wp_bak=$WINDRIVES/c/Router-SELTEVIA/Automation/Database/Backups/NewDB.bak
_wp_b=$WINDRIVES/c/Router-SELTEVIA/Automation/bin
_wp_sql=$_wp_root/stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll
if [ -f "$_wp_sql" ] && { [ ! -f "$_wp_bak" ] || [ "$_wp_b/sqlCreateTables.sql" -nt "$_wp_bak" ] || [ "$_wp_b/sqlCreateStoredProcs.sql" -nt "$_wp_bak" ]; }; then
    _wp_t=$(mktemp -d)
    mkdir -p "$(dirname "$_wp_bak")"
    dotnet "$_wp_sql" --data "$_wp_t" --drives "$WINDRIVES" --script NewDB "$_wp_b/sqlCreateTables.sql" --script NewDB "$_wp_b/sqlCreateStoredProcs.sql" --sql NewDB "EXEC _spCreateTables" \
        --sql master "BACKUP DATABASE [NewDB] TO DISK = N'C:\Router-SELTEVIA\Automation\Database\Backups\NewDB.bak' WITH INIT" >/dev/null 2>&1 ||
        echo "env.sh: making Backups/NewDB.bak failed" >&2
    rm -rf "$_wp_t"
fi
[ -w /etc/mono/registry ] || [ -n "${MONO_REGISTRY_PATH:-}" ] || export MONO_REGISTRY_PATH="$WINDRIVES/registry"
for _wp_reg in "$_wp_root"/install/registry/*.reg; do
    [ -f "$_wp_reg" ] || continue
    python3 "$_wp_dir/regseed.py" "$_wp_reg" >/dev/null ||
        { echo "env.sh: seeding $_wp_reg failed" >&2; return 1 2>/dev/null || exit 1; }
done
case " ${LD_PRELOAD:-} " in
    *" $_wp_dir/libwinpaths.so "*) ;;
    *) LD_PRELOAD="$_wp_dir/libwinpaths.so${LD_PRELOAD:+ $LD_PRELOAD}" ;;
esac
export MONO_IOMAP=all WINDRIVES LD_PRELOAD
unset _wp_root _wp_dir _wp_reg _wp_acad _wp_bin _wp_bak _wp_b _wp_sql _wp_t
