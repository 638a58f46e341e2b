#!/usr/bin/env bash
# Stand-in for the flight simulator, a host program that is not rebuilt here. It lays out what the
# installer looks for, for each simulator named (FSX FSX_SE ESP P3D_v1 .. P3D_v5 FSW):
#   - the data folder with its .CFG file    ($HOME/.config/..., Mono's ApplicationData)
#   - Scenery.CFG with a few default areas   ($COMMON/..., Mono's CommonApplicationData)
#   - the simulator folder with Autogen/default.xml ($FS_ROOT/NAME)
#   - the registry AppPath value pointing at that folder (Mono's file registry under $HOME/.mono)
# Usage: [HOME=...] [FS_ROOT=dir] [COMMON=dir] stubs/simulator.sh NAME [NAME ...]
set -e
FS_ROOT=${FS_ROOT:-$HOME/simulators}
COMMON=${COMMON:-/usr/share}
for sim in "$@"; do
  case $sim in
    FSX)    data="Microsoft/FSX"; cfg=fsx.CFG; key="SOFTWARE/Microsoft/Microsoft Games/Flight Simulator/10.0" ;;
    FSX_SE) data="Microsoft/FSX-SE"; cfg=fsx_se.CFG; key="SOFTWARE/Microsoft/Microsoft Games/Flight Simulator - Steam Edition/10.0" ;;
    ESP)    data="Microsoft/ESP"; cfg=esp.CFG; key="SOFTWARE/Microsoft/Microsoft ESP/1.0" ;;
    P3D_v1) data="Lockheed Martin/Prepar3D"; cfg=prepar3d.CFG; key="SOFTWARE/LockheedMartin/Prepar3D" ;;
    P3D_v[2-5]) data="Lockheed Martin/Prepar3D v${sim#P3D_v}"; cfg=prepar3d.CFG; key="SOFTWARE/Lockheed Martin/Prepar3D v${sim#P3D_v}" ;;
    FSW)    data="Dovetail Games/FSW"; cfg=FSW.CFG; key="SOFTWARE/Dovetail Games/Flight Sim World/1.0" ;;
    *) echo "unknown simulator: $sim" >&2; exit 1 ;;
  esac
  mkdir -p "$HOME/.config/$data" "$COMMON/$data" "$FS_ROOT/$sim/Autogen"
  printf '[%s]\r\n' "$sim" > "$HOME/.config/$data/$cfg"
  printf '%s\r\n' '[General]' 'Title=FS World Scenery' 'Description=FS Scenery Data' 'Clean_on_Exit=TRUE' '' \
    '[Area.001]' 'Title=Default Terrain' 'Local=Scenery\World' 'Layer=1' 'Active=TRUE' 'Required=TRUE' '' \
    '[Area.002]' 'Title=Default Scenery' 'Local=Scenery\BASE' 'Layer=2' 'Active=TRUE' 'Required=TRUE' '' \
    '[Area.003]' 'Title=Propeller Objects' 'Local=Scenery\Props' 'Layer=3' 'Active=TRUE' 'Required=FALSE' \
    > "$COMMON/$data/Scenery.CFG"
  cat > "$FS_ROOT/$sim/Autogen/default.xml" <<'XML'
<?xml version="1.0" encoding="utf-8"?>
<AUTOGEN>
  <REGION>
    <NAME>Default</NAME>
    <CLASS>
      <NAME>Houses</NAME>
      <GUID>{0c5a7e21-3f44-4a7b-8d2e-6b1f00000001}</GUID>
      <WIDTH>12</WIDTH>
      <DEPTH>10</DEPTH>
      <LIBRARYOBJECT>
        <NAME>House 1</NAME>
        <GUID>{0c5a7e21-3f44-4a7b-8d2e-6b1f00000002}</GUID>
      </LIBRARYOBJECT>
    </CLASS>
  </REGION>
</AUTOGEN>
XML
  reg="$HOME/.mono/registry/CurrentUser/$(echo "$key" | tr 'A-Z' 'a-z')"
  mkdir -p "$reg"
  printf '<values>\n<value name="AppPath"\ntype="string">%s</value>\n</values>\n' "$FS_ROOT/$sim" > "$reg/values.xml"
done
