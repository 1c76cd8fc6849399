# make test: builds the program, its stand-ins and the tests, and runs the tests.
# make start: builds and starts the program.
NUGET := $(shell dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
XUNIT := $(NUGET)xunit.runner.console/2.9.3/tools/net48/xunit.console.exe

build:
	dotnet build tests/GPSHoehe.Tests.vbproj

test: build
	mono $(XUNIT) tests/bin/Debug/net48/GPSHoehe.Tests.dll -parallel none

start: build
	mono src/bin/Debug/net48/GPSHoehe.exe

.PHONY: build test start
