#!/usr/bin/env bash
# Lays out the Capture station site (011) into the folder $1 (called by start.sh: bash layout-capture.sh <target>).
# The site runs as a precompiled application: the page classes (namespace ASP) are compiled into
# Torlatix.WelleLia.WebStations.Capture.dll, and bin/*.compiled map each page's virtual path to its class.
# The application's URL path is taken from the target folder's name (/Capture for .run/www/Capture).
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
dst="$1"
app="/$(basename "$dst")"
out="$here/Capture/bin/Debug/net48"
[ -f "$out/Torlatix.WelleLia.WebStations.Capture.dll" ] || dotnet build "$here/Capture/Capture.vbproj" -nologo -v q
mkdir -p "$dst/bin"
cp -r "$here/Capture/site/." "$dst/"
cp "$out"/*.dll "$dst/bin/"
# jQuery for the log-on page's old-browser warning: Debian's package libjs-jquery
mkdir -p "$dst/Scripts"
cp /usr/share/javascript/jquery/jquery.min.js "$dst/Scripts/" 2>/dev/null || echo "layout-capture: libjs-jquery not installed; the log-on page's old-browser warning needs it" >&2
echo '<precompiledApp version="2" updatable="true"/>' > "$dst/PrecompiledApp.config"
asm=Torlatix.WelleLia.WebStations.Capture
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
compiled global.asax ASP.global_asax 8 Torlatix.WelleLia.WebStations
compiled App_Themes/DefaultTheme ASP.DefaultTheme 2
for page in Login:login HomePage:homepage SelectProjectPage:selectprojectpage GetTaskPage:gettaskpage Scanning:scanning \
    ScanningWithoutPlugin:scanningwithoutplugin Verification:verification VerifyData:verifydata ServerAction:serveraction \
    UpgradeSilverlight:upgradesilverlight PageNotFound:pagenotfound Error:error EULAPage:eulapage \
    GetTaskTestPage:gettasktestpage ScanningTestPage:scanningtestpage; do
  compiled "${page%%:*}.aspx" "ASP.${page##*:}_aspx" 3
done
