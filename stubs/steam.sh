#!/bin/sh
# Stand-in for Steam: it starts no game, it only records the arguments it was started with in
# steam.log in the current folder.
echo "$*" >> steam.log
