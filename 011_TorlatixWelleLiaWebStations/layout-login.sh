#!/usr/bin/env bash
# Lays out the Login/account site (011) into the folder $1 (called by start.sh: bash layout-login.sh <target>).
# The site runs as a precompiled application: the page classes (namespace ASP) are compiled into
# Torlatix.WelleLia.WebStations.Login.dll, and bin/*.compiled map each page's virtual path to its class; the log-on
# page is markup (site/Login.aspx, VB over its code-behind class, compiled at run time through the vbnc shim).
# The application's URL path is taken from the target folder's name (/Login for .run/www/Login).
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
dst="$1"
app="/$(basename "$dst")"
out="$here/Login/bin/Debug/net48"
[ -f "$out/Torlatix.WelleLia.WebStations.Login.dll" ] || dotnet build "$here/Login/Login.vbproj" -nologo -v q
mkdir -p "$dst/bin"
cp -r "$here/Login/site/." "$dst/"
cp "$out"/*.dll "$dst/bin/"
echo '<precompiledApp version="2" updatable="true"/>' > "$dst/PrecompiledApp.config"
asm=Torlatix.WelleLia.WebStations.Login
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
for page in RegistrationPage:registrationpage PersonalPage:personalpage EditProfilePage:editprofilepage \
    CreateRequest:createrequest ProcessedRequests:processedrequests Error:error; do
  compiled "${page%%:*}.aspx" "ASP.${page##*:}_aspx" 3
done
