# The program and its tests, with the driver stand-in (stubs/) built beside each of them.
STUB = gcc -shared -fPIC -O2 -o $(1)/TUSK02AD.DLL stubs/TUSK02AD.c -lm

test:
	dotnet build tests
	$(call STUB,tests/bin/Debug/net48)
	xvfb-run -a -s -noreset dotnet test tests --no-build

run:
	dotnet build src
	$(call STUB,src/bin/Debug/net48)
	mono src/bin/Debug/net48/K02ADSample.exe

.PHONY: test run
