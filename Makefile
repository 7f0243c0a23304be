# `make` builds the program and the stand-ins in stubs/, `make test` also builds and runs the
# tests under Xvfb, `make run` starts the program. Mono finds the stand-ins on LD_LIBRARY_PATH.
NUGET_PACKAGES ?= $(HOME)/.nuget/packages
STUBS = stubs/libAngeloRTV.so stubs/libuser32.so
export LD_LIBRARY_PATH := $(CURDIR)/stubs

build: $(STUBS)
	dotnet build src/4Ports.vbproj

stubs/lib%.so: stubs/%.c
	gcc -Wall -shared -fPIC -O2 -o $@ $< -lpthread

test: $(STUBS)
	dotnet build tests/4Ports.Tests.vbproj
	xvfb-run -a -s -noreset mono $(NUGET_PACKAGES)/nunit.consolerunner/3.22.0/tools/nunit3-console.exe tests/bin/Debug/net48/4Ports.Tests.dll --inprocess

run: build
	mono src/bin/Debug/net48/4Ports.exe

.PHONY: build test run
