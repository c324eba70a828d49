# PRIRETIX under Mono: `make test` builds and runs the tests, `make start` starts the stand-in
# server on its data file and then the program.
RUNNER = $(HOME)/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
APP = src/bin/Debug/net48
DATA ?= $(CURDIR)/server.db
PORT ?= 1433
export MONO_IOMAP = all
export LANG = pt_PT.UTF-8

.PHONY: test start
test:
	dotnet build tests/PRIRETIX.Tests.vbproj
	xvfb-run -a -s "-screen 0 1024x768x24" mono $(RUNNER) tests/bin/Debug/net48/PRIRETIX.Tests.dll -noappdomain

start:
	dotnet build src/PRIRETIX.vbproj
	mono $(APP)/PRIRETIX.Stubs.exe $(DATA) $(PORT) & server=$$!; sleep 2; \
	if [ -n "$$DISPLAY" ]; then mono $(APP)/PRIRETIX.exe; else xvfb-run -a mono $(APP)/PRIRETIX.exe; fi; \
	kill $$server
