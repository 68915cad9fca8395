#!/bin/bash
# Stands in for a real printer: a CUPS queue whose jobs are written to a file (Mono prints only to an
# installed printer; none is here).
# Sets up CUPS with one printer (FilePrinter, the default) writing each job as PostScript to a file. Idempotent.
set -euo pipefail
PRINTER="${PRINTER:-FilePrinter}"
OUT="${PRINT_OUT:-/tmp/print-out/printed.ps}"

pkgs=""
for p in cups-daemon cups-client cups-core-drivers; do
  dpkg -s "$p" >/dev/null 2>&1 || pkgs="$pkgs $p"
done
if [ -n "$pkgs" ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq --no-install-recommends $pkgs >/dev/null
fi

# file: device URIs are refused unless FileDevice is on (read by cupsd at start)
grep -q '^FileDevice Yes' /etc/cups/cups-files.conf || echo 'FileDevice Yes' >> /etc/cups/cups-files.conf

running() { [[ "$(lpstat -r 2>/dev/null)" == *'is running'* ]]; }
if ! running; then
  timeout 15 /usr/sbin/cupsd || true   # forks into the background itself
  for _ in $(seq 1 100); do running && break; sleep 0.1; done
  running || { echo "cupsd did not start" >&2; exit 1; }
fi

mkdir -p "$(dirname "$OUT")"
ppd="$(mktemp --suffix=.ppd)"
cat > "$ppd" <<'PPD'
*PPD-Adobe: "4.3"
*FormatVersion: "4.3"
*FileVersion: "1.0"
*LanguageVersion: English
*LanguageEncoding: ISOLatin1
*PCFileName: "FILEPS.PPD"
*Manufacturer: "Generic"
*Product: "(File PostScript)"
*ModelName: "File PostScript"
*ShortNickName: "File PostScript"
*NickName: "File PostScript"
*PSVersion: "(3010.000) 0"
*LanguageLevel: "3"
*ColorDevice: True
*DefaultColorSpace: RGB
*FileSystem: False
*Throughput: "1"
*LandscapeOrientation: Plus90
*TTRasterizer: Type42
*cupsFilter: "application/postscript 0 gziptoany"
*OpenUI *PageSize/Page Size: PickOne
*OrderDependency: 10 AnySetup *PageSize
*DefaultPageSize: A4
*PageSize A4/A4: "<</PageSize[595 842]>>setpagedevice"
*PageSize Letter/Letter: "<</PageSize[612 792]>>setpagedevice"
*CloseUI: *PageSize
*OpenUI *PageRegion/Page Region: PickOne
*OrderDependency: 10 AnySetup *PageRegion
*DefaultPageRegion: A4
*PageRegion A4/A4: "<</PageSize[595 842]>>setpagedevice"
*PageRegion Letter/Letter: "<</PageSize[612 792]>>setpagedevice"
*CloseUI: *PageRegion
*DefaultImageableArea: A4
*ImageableArea A4/A4: "18 36 577 806"
*ImageableArea Letter/Letter: "18 36 594 756"
*DefaultPaperDimension: A4
*PaperDimension A4/A4: "595 842"
*PaperDimension Letter/Letter: "612 792"
*DefaultFont: Courier
PPD
lpadmin -p "$PRINTER" -E -v "file://$OUT" -P "$ppd" 2>/dev/null
lpadmin -d "$PRINTER"
rm -f "$ppd"
lpstat -d -v "$PRINTER"
