# Shared by stubs/start and stubs/test: builds, starts Azurite (the real storage emulator, from npm)
# and lays out a run folder from a build output and the sample data in stubs/datos.
raiz=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
export MONO_IOMAP=all
# Azure.Core's HttpWebRequest transport under Mono now and then fails a bodiless request Azurite did answer.
export AZURE_CORE_DISABLE_HTTPWEBREQUESTTRANSPORT=true

compilar() {
  dotnet build "$raiz/IXRIREN.sln" -nologo -v q -clp:ErrorsOnly
}

# Azurite on 127.0.0.1 (blob 10000, queue 10001), data in $1; stopped when the script exits (with
# telemetry on, its shutdown waits on this closed network).
iniciar_azurite() {
  [ -f "$raiz/.tools/node_modules/azurite/dist/src/azurite.js" ] || (mkdir -p "$raiz/.tools" && cd "$raiz/.tools" && npm install --no-save --silent azurite@3.37.0 >/dev/null)
  node "$raiz/.tools/node_modules/azurite/dist/src/azurite.js" --silent --disableTelemetry --location "$1" \
    --blobHost 127.0.0.1 --blobPort 10000 --queueHost 127.0.0.1 --queuePort 10001 >/dev/null 2>&1 &
  pids+=($!)
  for _ in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/10001) 2>/dev/null && return; sleep 0.2; done
}

# The code upper-cases whole image paths and reads both DATOS and Datos, IMAGENES and Imagenes:
# the run folder sits under /TMP (a link to /tmp) with an upper-case name and links for both spellings.
preparar() { # $1 run folder name (upper case), $2 build output to copy
  [ -e /TMP ] || ln -s /tmp /TMP
  carpeta=/tmp/$1
  rm -rf "$carpeta" && mkdir -p "$carpeta"
  cp -r "$2"/. "$raiz"/stubs/datos/. "$carpeta"/
  ln -s Datos "$carpeta/DATOS" && ln -s Imagenes "$carpeta/IMAGENES"
}

pids=()
trap 'kill "${pids[@]}" 2>/dev/null' EXIT
