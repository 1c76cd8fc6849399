# make test: builds the program, its stand-ins and the tests, and runs the tests.
# make start: builds and starts the program.
NUGET := $(shell dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
XUNIT := $(NUGET)xunit.runner.console/2.9.3/tools/net48/xunit.console.exe

# The pseudo terminals of the receiver stand-in need stubs/ptyfix.so preloaded.
RUN := LD_PRELOAD=$(CURDIR)/stubs/ptyfix.so MONO_IOMAP=all mono

build:
	gcc -shared -fPIC -o stubs/ptyfix.so stubs/ptyfix.c -ldl
	dotnet build tests/GPSHoehe.Tests.vbproj

test: build
	setsid stubs/gpsfeed.sh /tmp/gpstest stubs/track.nmea & a=$$!; \
	setsid stubs/gpsfeed.sh /tmp/gpssued tests/sued.nmea & b=$$!; \
	MONO_REGISTRY_PATH=$(CURDIR)/tests/bin/registry $(RUN) $(XUNIT) tests/bin/Debug/net48/GPSHoehe.Tests.dll -parallel none -noshadow; \
	r=$$?; kill -TERM -$$a -$$b; exit $$r

start: build
	setsid stubs/gpsfeed.sh /tmp/gps0 stubs/track.nmea & \
	PATH=$(CURDIR)/stubs:$$PATH GPSID_NMEA=$(CURDIR)/stubs/track.nmea $(RUN) src/bin/Debug/net48/GPSHoehe.exe; \
	kill -TERM -$$!

.PHONY: build test start
