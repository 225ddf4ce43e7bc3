#!/bin/sh
# Placeholder: the head unit's update script, which the export copies onto the SD card, is not in
# the repository. This file stands in for it so that the export has its loose file to copy.
exit 0
