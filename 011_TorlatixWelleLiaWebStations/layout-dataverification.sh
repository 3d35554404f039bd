#!/usr/bin/env bash
# Lays out the DataVerification station site (011) into the folder $1 (called by start.sh: bash layout-dataverification.sh <target>).
# The site runs as a precompiled application: the page classes (namespace ASP) are compiled into
# Torlatix.WelleLia.WebStations.DataVerificationStation.dll, and bin/*.compiled map each page's virtual path to its class;
# the pages that have markup only (Login, GetTask, Verification) are compiled from site/ at run time (VB, through stubs/vbnc).
# The application's URL path is taken from the target folder's name (/DataVerification for .run/www/DataVerification).
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
dst="$1"
app="/$(basename "$dst")"
out="$here/DataVerification/bin/Debug/net48"
[ -f "$out/Torlatix.WelleLia.WebStations.DataVerificationStation.dll" ] || dotnet build "$here/DataVerification/DataVerification.vbproj" -nologo -v q
mkdir -p "$dst/bin"
cp -r "$here/DataVerification/site/." "$dst/"
cp "$out"/*.dll "$dst/bin/"
echo '<precompiledApp version="2" updatable="true"/>' > "$dst/PrecompiledApp.config"
asm=Torlatix.WelleLia.WebStations.DataVerificationStation
compiled() {  # compiled <file> <type> <resultType> [assembly]
  local name="${1//\//.}"
  cat > "$dst/bin/$name.compiled" <<XML
<?xml version="1.0" encoding="utf-8"?>
<preserve resultType="$3" virtualPath="$app/$1" hash="1" filehash="1" flags="110000" assembly="${4:-$asm}" type="$2">
    <filedeps>
        <filedep name="$app/$1" />
    </filedeps>
</preserve>
XML
}
compiled App_Themes/DefaultTheme ASP.DefaultTheme 2
for page in Default:default SelectProject:selectproject CancelTask:canceltask CloseTask:closetask TaskAction:taskaction \
    SendTaskToExceptions:sendtasktoexceptions UpdateTicket:updateticket VerificationAborted:verificationaborted \
    ErrorPage:errorpage StatisticsPage:statisticspage; do
  compiled "${page%%:*}.aspx" "ASP.${page##*:}_aspx" 3
done
