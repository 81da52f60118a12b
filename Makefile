# Builds the stand-ins in stubs/, then starts the program (make start) or runs every test (make test).
.ONESHELL:
SHELL = /bin/bash
.SHELLFLAGS = -ec
STUBS = stubs/libiphlpapi.so stubs/libkernel32.so
export LD_LIBRARY_PATH := $(CURDIR)/stubs:$(LD_LIBRARY_PATH)
# The neighbour to ARP: private addresses used only inside the test namespace.
export ARP_NEIGHBOUR_IP = 10.213.7.2
export ARP_NEIGHBOUR_MAC = 02-00-00-13-07-02

stubs/lib%.so: stubs/%.c
	cc -shared -fPIC -o $@ $<

start: $(STUBS)
	dotnet build src
	$(if $(DISPLAY),,xvfb-run -a) mono src/bin/Debug/net48/MassrDNSMobile.exe

# As root: the neighbour lives in a network namespace joined by a veth pair, removed afterwards.
test: $(STUBS)
	ip netns del rdns-test 2>/dev/null || true
	trap 'ip netns del rdns-test 2>/dev/null || true' EXIT
	ip netns add rdns-test
	ip link add rdns-host type veth peer name rdns-peer netns rdns-test
	ip addr add 10.213.7.1/24 dev rdns-host
	ip link set rdns-host up
	ip -n rdns-test link set rdns-peer address $(subst -,:,$(ARP_NEIGHBOUR_MAC))
	ip -n rdns-test addr add $(ARP_NEIGHBOUR_IP)/24 dev rdns-peer
	ip -n rdns-test link set rdns-peer up
	xvfb-run -a dotnet test tests

.PHONY: start test
