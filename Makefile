# Builds the program, the card driver's stand-in (stubs/) and the tests; runs the tests or the program.
RUNNER = $(or $(NUGET_PACKAGES),$(HOME)/.nuget/packages)/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
export LD_LIBRARY_PATH := $(CURDIR)/stubs

build:
	dotnet build tests/vbDemo1.Tests.vbproj
	gcc -shared -fPIC -Wall -o stubs/libPCI1230.so stubs/PCI1230.c

test: build
	xvfb-run -a mono $(RUNNER) tests/bin/Debug/net48/vbDemo1.Tests.dll

# Two cards, 0 and 1, in cards/; the program writes their output words there.
run: build
	mkdir -p cards
	for n in 0 1; do [ -f cards/$$n ] || echo 0 0 > cards/$$n; done
	PCI1230_CARDS=$(CURDIR)/cards $(if $(DISPLAY),,xvfb-run -a) mono src/bin/Debug/net48/vbDemo1.exe

.PHONY: build test run
