#!/bin/sh
# Lays out a stand-in install of an edition: the folders the jobs read, plain configs, and the game
# stand-in (GameStub) under the edition's game, launcher (and TMN shooter) names.
# Usage: stubs/layout-game.sh <TMU|TMN|TMS|TMO> <folder> [Data folder to get Param_<code>Path.ini]
set -e
HERE=$(cd "$(dirname "$0")" && pwd)
case "$1" in
  TMU) NAME=United; ENVS="" ;;
  TMN) NAME=Nations; ENVS="Stadium" ;;
  TMS) NAME=Sunrise; ENVS="Island Coast Bay" ;;
  TMO) NAME=Original; ENVS="Speed Alpine Rally" ;;
  *) echo "usage: $0 <TMU|TMN|TMS|TMO> <folder> [Data folder]" >&2; exit 1 ;;
esac
[ -n "$2" ] || { echo "usage: $0 $1 <folder> [Data folder]" >&2; exit 1; }
mkdir -p "$2"
GAME=$(cd "$2" && pwd)
# PathUser, PathConf and PathCache as TMGame and TMUnited give them (TMUnited: MyDocuments, which is $HOME under Mono)
PUSER="$GAME/GameData"; CONF="$GAME"; CACHE="$PUSER/Cache"
if [ "$1" = TMU ]; then
  PUSER="$HOME/TmUnited"; CONF="$PUSER/Config"
  CACHE="${ALLUSERSPROFILE:-$HOME/AllUsers}/Application Data/TmUnited/Cache"
fi
for D in Tracks/Challenges Tracks/Replays/Autosaves Tracks/MatchSettings Tracks/Campaigns/Downloaded \
         Skins/Avatars Profiles Scores; do mkdir -p "$PUSER/$D"; done
mkdir -p "$CONF" "$CACHE"
for E in $ENVS; do
  mkdir -p "$GAME/GameData/$E/Media/Texture/Image" "$GAME/GameData/$E/Media/Audio/Sound/wav" "$GAME/GameData/Skins/$E/Mod"
done
MUSIC="$ENVS Menu"; [ "$1" = TMU ] && MUSIC="Speed Alpine Rally Island Coast Bay Stadium Menu"
mkdir -p "$GAME/GameData/Music"
for M in $MUSIC; do head -c 8000 /dev/zero > "$GAME/GameData/Music/$M.mp3"; done
printf 'Stand-in config of %s (Default)\n192.0.2.1:2350\n' "$1" > "$CONF/Default.SystemConfig.Gbx"
printf 'Stand-in config of %s (Fast)\n192.0.2.1:2350\n' "$1" > "$CONF/Fast.SystemConfig.Gbx"
EXE="$HERE/GameStub/bin/Debug/GameStub.exe"
[ -f "$EXE" ] || dotnet build "$HERE/GameStub/GameStub.vbproj" -v q -clp:ErrorsOnly
cp "$EXE" "$GAME/Tm$NAME.exe"
cp "$EXE" "$GAME/Tm${NAME}Launcher.exe"
[ "$1" = TMN ] && cp "$EXE" "$GAME/TmNationsShooter.exe"
echo "$1 stand-in in $GAME (user data $PUSER, configs $CONF, cache $CACHE)"
if [ -n "$3" ]; then
  mkdir -p "$3"
  echo "${1}Path=$GAME" > "$3/Param_${1}Path.ini"
  echo "wrote $3/Param_${1}Path.ini"
else
  echo "point EasyTM at it: echo '${1}Path=$GAME' > <program folder>/Data/Param_${1}Path.ini"
fi
[ "$1" = TMU ] && [ -z "$ALLUSERSPROFILE" ] && echo "for the TMU cache: export ALLUSERSPROFILE=$HOME/AllUsers"
exit 0
