# make build: every project (stubs included), then the binder; make test: build, then all tests under Xvfb;
# make run: the program.
NUNIT := $(HOME)/.nuget/packages/nunit.consolerunner/3.16.3/tools/nunit3-console.exe
export MONO_IOMAP := all
TESTS := CsTests VbTests
# Each test assembly runs in its own runner: Mono aborts when one runner unloads two WinForms test domains.
nunit = xvfb-run -a -s "-screen 0 1280x1024x24" mono $(NUNIT) bin/$(1).dll $(2) --noheader --result=bin/$(1).xml

.PHONY: build test run clean
build:
	dotnet build VisualProgrammer.slnx -nologo -v q -clp:ErrorsOnly
	mono bin/binder.exe bin

# The C# tests run inside the runner's process: after the socket tests, Mono now and then drops the link to a
# separate agent process.
test: build
	@rc=0; \
	$(call nunit,CsTests,--inprocess) || rc=1; \
	$(call nunit,VbTests) || rc=1; \
	cat $(TESTS:%=bin/%.xml) | grep -o '<test-run[^>]*>' | sed -E 's/.* passed="([0-9]+)" failed="([0-9]+)".*/\1 \2/' | \
	  awk '{p += $$1; f += $$2} END {print p " passed, " f " failed"}'; exit $$rc

run: build
	mono bin/VisualProgrammer.exe

clean:
	rm -rf bin; find . -name obj -type d -prune -exec rm -rf {} +
