# Stand-in for the host (the train simulator EEP, its registry entries, a PDF reader and a browser).
# Source it with the folder of the exe that will run: . stubs/host-env.sh <exe folder>
# It lays out a working copy of the simulator's resource folder, writes Mono's registry store with
# absolute paths, links the symbol files under the names Image.FromFile asks for, and sets the
# environment (German culture, backslash paths, stand-ins on PATH).
_stubs=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
_exe=$(cd "$1" && pwd)
export PLANEX_RUN=${PLANEX_RUN:-$(dirname "$_stubs")/.run}
mkdir -p "$PLANEX_RUN"
[ -d "$PLANEX_RUN/EEP" ] || cp -r "$_stubs/EEP" "$PLANEX_RUN/EEP"
export MONO_REGISTRY_PATH=$PLANEX_RUN/registry
_key="$MONO_REGISTRY_PATH/ClassesRoot/software/software untergrund/eexp"
mkdir -p "$_key" "$MONO_REGISTRY_PATH/ClassesRoot/software/adobe/acrobat/exe"
printf '<values><value name="ResBase" type="string">%s</value><value name="VERSION" type="int">393216</value></values>\n' "$PLANEX_RUN/EEP" > "$_key/values.xml"
printf '<values><value name="" type="string">"%s"</value></values>\n' "$_stubs/bin/pdf-reader" > "$MONO_REGISTRY_PATH/ClassesRoot/software/adobe/acrobat/exe/values.xml"
# Image.FromFile gets "<exe folder>\Symbole\X.bmp" unmapped: libgdiplus opens a file of that name in the parent folder.
for _f in "$_exe"/Symbole/*; do ln -sf "$_f" "$(dirname "$_exe")/$(basename "$_exe")\\Symbole\\$(basename "$_f")"; done
export PLANEX_STANDIN_LOG=${PLANEX_STANDIN_LOG:-$PLANEX_RUN/standin.log}
export LANG=de_DE.UTF-8 MONO_IOMAP=all PATH="$_stubs/bin:$PATH"
