#!/bin/bash
# Points the server names the code uses at this machine, where the stand-ins serve them.
NAMES="gw1 gw2 gw3 gw4 gw5 gw6 gw7 gw8 mainscan primary-node scan-gateway updates ops.licensing-portal
  www.product-help www.vendor-site www.vendor"
for planet in jupiter mars mercury neptune pluto saturn terra venus; do
  NAMES="$NAMES $planet.gateway $planet.scan-gateway $planet.scangate"
done
for name in $NAMES; do
  grep -q "[[:space:]]$name\.example\$" /etc/hosts || echo "127.0.0.1 $name.example" >> /etc/hosts
done
