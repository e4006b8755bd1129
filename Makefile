# Builds every part and the stand-ins, runs the tests, and starts the two programs under Mono; see README.md.
BIN := stubs/bin
OUT := bin/Debug/net48
RUN := env MONO_IOMAP=all LD_LIBRARY_PATH=$(CURDIR)/$(BIN) mono
XUNIT := $(or $(NUGET_PACKAGES),$(HOME)/.nuget/packages)/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe

.PHONY: build test config service

build:
	mkdir -p $(BIN)
	gcc -shared -fPIC -o $(BIN)/libcoredll.so stubs/native/coredll.c
	ln -sf libcoredll.so $(BIN)/libCoredll.so
	gcc -o $(BIN)/manila.exe stubs/native/manila.c -L$(BIN) -lcoredll -Wl,-rpath,'$$ORIGIN'
	dotnet build TouchFloDetacher.slnx

test: build
	mkdir -p tests/bin/tmp
	TMPDIR=$(CURDIR)/tests/bin/tmp xvfb-run -a $(RUN) $(XUNIT) tests/$(OUT)/TouchFloDetacher.Tests.dll -parallel none -noshadow

config: build
	$(RUN) stubs/TodayItems/$(OUT)/TodayItems.exe
	$(RUN) Config/$(OUT)/TouchFloDetacherConfig.exe

service: build
	$(RUN) stubs/TodayItems/$(OUT)/TodayItems.exe
	$(RUN) Service/$(OUT)/TouchFloDetacherService.exe
