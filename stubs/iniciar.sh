#!/usr/bin/env bash
# Starts WhatmasWeb on this machine with its stand-ins: builds the program and the stubs server,
# starts the server on 127.0.0.1 (port $PUERTO, 8765 unless set), points the program's outside
# addresses at it (WhatmasWeb.local.config beside the program), puts the URL opener stand-in in
# place for the two addresses the program opens, and starts the program in the current folder,
# under Xvfb when there is no display.
set -euo pipefail
raiz=$(cd "$(dirname "$0")/.." && pwd)
puerto=${PUERTO:-8765}
base="http://127.0.0.1:$puerto"
dotnet build "$raiz/src" -nologo -v q
dotnet build "$raiz/stubs/Servidor" -nologo -v q
bin="$raiz/src/bin/Debug/net48"
cat > "$bin/WhatmasWeb.local.config" <<FIN
<appSettings>
  <add key="UrlCredito" value="$base/wsp_masivo/descuenta.php" />
  <add key="UrlPlantilla" value="$base/download/EXCEL_ENVIO_MASIVO_WHATSAPP.xlsx" />
  <add key="UrlWhatsApp" value="$base/" />
</appSettings>
FIN
urls="$bin/urls"
"$raiz/stubs/abrir-url" --poner "$urls" "$base/download/EXCEL_ENVIO_MASIVO_WHATSAPP.xlsx" https://whatmas.talletia.example
export PATH="$urls:$PATH"
export SE_MANAGER_PATH="$bin/runtimes/linux-$(uname -m | sed 's/x86_64/x64/; s/aarch64/arm64/')/native/selenium-manager"
chmod +x "$SE_MANAGER_PATH"
mono "$raiz/stubs/Servidor/bin/Debug/net48/Servidor.exe" "$puerto" &
servidor=$!
trap "kill $servidor" EXIT
if [ -n "${DISPLAY:-}" ]; then mono "$bin/WhatmasWeb.exe"; else xvfb-run -a mono "$bin/WhatmasWeb.exe"; fi
