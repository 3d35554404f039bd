#!/usr/bin/env bash
# Lays out the monitoring console (/Monitoring/) into the folder $1 (called by ../start.sh):
# the markup views of src/, the site files of site/ (web.config, Global.asax, the one-line files of the
# compiled pages, masters and controls, resources, theme, images), bin/ with the assemblies.
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
root="$(dirname "$here")"
dst="$1"
mkdir -p "$dst/bin"
cd "$here/src"
# markup views, less the foreign or older copies (see README): the master of another site, the old
# Tasks and CustomReport markup (their compiled classes are the views)
find . -type f \( -name '*.aspx' -o -name '*.ascx' -o -name '*.master' -o -name '*.asmx' \) \
  ! -path './Monitoring.master' ! -path './MonitoringTasks.aspx' ! -path './CustomReportPage.aspx' | while read -r f; do
  mkdir -p "$dst/$(dirname "$f")"; cp "$f" "$dst/$f"
done
# views kept in subfolders that the code opens from the root
cp JalderexModule/Administration/GroupPrincipal.aspx "$dst/GroupPrincipal.aspx"
cp Administration/ReportProcessing/ReportParameters/Selectors/ReportShow.aspx "$dst/ReportShow.aspx"
cp Filters/FullScannersFilter.ascx "$dst/FullScannersFilter.ascx"
# DateSelector and SpanDateSelector open the date picker as Calendar.aspx
cp CalendarPage.aspx "$dst/Calendar.aspx"
cp -r "$here/site/." "$dst/"
out="$here/bin/Debug"
cp "$out"/Administration.dll "$out"/AjaxControlToolkit.dll "$out"/Microsoft.ReportViewer.WebForms.dll "$dst/bin/"
cp "$root"/stubs/WindowsAuthentication/bin/Debug/net48/WindowsAuthenticationStandIn.dll "$dst/bin/"
# Downloads page: the scanning station's install folder (007's launcher with its ClickOnce stand-in and
# stubs/ScanStationFC), beside the deployment manifest of site/ScanStationInstall
cp "$root"/007_ScanStationFCLaunch/bin/Debug/net48/{ScanStationFCLauncher.exe,ScanStationFCLauncher.exe.config,Stubs.ClickOnce.dll,ScanStationFC.exe,ScanStationFC.exe.config} "$dst/ScanStationInstall/"
