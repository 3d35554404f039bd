#!/usr/bin/env bash
# Lays out the Verification station site (002 code-behind + 003 compiled pages, markup and resources)
# into the folder given: bash layout.sh <target folder>   (./start.sh calls it for /Verification/)
# The site is a precompiled application: bin/*.compiled map each page's path (and global.asax) to its
# compiled class in 003's page assembly; Batches.aspx, the one page that has only markup, is compiled
# at run time (VB: needs stubs/vbnc on the PATH).
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
res="$here/../003_Resources"
target="$(mkdir -p "$1" && cd "$1" && pwd)"
vroot="/$(basename "$target")"
if [ ! -f "$res/bin/Debug/App_Web_VerificationStation.dll" ]; then
  dotnet build "$res/VerificationPages.vbproj" -nologo -v q -clp:ErrorsOnly >&2
fi
mkdir -p "$target/bin"
for dll in App_Web_VerificationStation.dll VerificationStation.dll App_GlobalResources.dll AjaxControlToolkit.dll; do
  cp "$res/bin/Debug/$dll" "$target/bin/"
done
# site files: web.config, scripts, styles, theme, images
cp -r "$here/site/." "$target/"
# the page that has no compiled class, and the pages' local resources (global ones: bin/App_GlobalResources.dll)
cp "$res/src/Batches.aspx" "$target/"
mkdir -p "$target/App_LocalResources"
cp "$res/src/App_LocalResources/"*.resx "$target/App_LocalResources/"
# precompiled pages
echo '<precompiledApp version="2" updatable="true"/>' > "$target/PrecompiledApp.config"
compiled() {  # compiled <file> <virtual path> <type> <result type>
  cat > "$target/bin/$1.compiled" <<XML
<?xml version="1.0" encoding="utf-8"?>
<preserve resultType="$4" virtualPath="$vroot/$2" hash="0" filehash="0" flags="110000" assembly="App_Web_VerificationStation" type="$3">
</preserve>
XML
}
for page in BatchPropertiesPage ChangePriority DocumentPropertiesPage Documents EFormTask HomePage Login PageNotFound QueueList \
    RecentCommentsDialog RestartBrowser SaveAttachment SelectProjectAndRole SelectProjectAndTemplate SendToExceptions SendToStage \
    ServerAction ServerError Tasks UpgradeSilverlight Verify VerifyData; do
  lower="$(echo "$page" | tr 'A-Z' 'a-z')"
  compiled "$lower.aspx" "$page.aspx" "ASP.${lower}_aspx" 3
done
compiled App_global.asax global.asax ASP.global_asax 8
# jQuery 1.7.2, which the pages include, from the npm registry (its package wraps the library for node: take the library)
cache="${XDG_CACHE_HOME:-$HOME/.cache}/verification-site"
if [ ! -f "$cache/jquery-1.7.2.js" ]; then
  mkdir -p "$cache"
  if (cd "$cache" && npm pack jquery@1.7.2 >/dev/null 2>&1 && tar xzf jquery-1.7.2.tgz package/lib/node-jquery.js); then
    sed -n '/^  \/\*!/,/^})( window );$/p' "$cache/package/lib/node-jquery.js" > "$cache/jquery-1.7.2.js"
  else
    echo "layout: jQuery could not be had from the npm registry; the pages' client scripts that use it will not run" >&2
  fi
fi
[ -f "$cache/jquery-1.7.2.js" ] && cp "$cache/jquery-1.7.2.js" "$target/Scripts/jquery-1.7.2.min.js"
exit 0
