# Earth-tide stand-ins (tide.c): Gezeiten.dll as libgezeiten.so, the ETGTAB program as etgtab.exe
# (the name its caller checks for, copies and starts) and the ETERNA program with the files its caller checks for.
# Data files are only created when missing, so what the programs' callers wrote there stays.
TIDE_ET = $(OUT)/et34-x-v80-gnusim
TIDE_ANA = $(TIDE_ET)/et34-ana-v80-gnusim
TIDE_COPIED = $(OUT)/etcpot.uft $(OUT)/libgcc_s_dw2-1.dll $(OUT)/libgfortran-3.dll $(OUT)/libquadmath-0.dll
STUBS += $(OUT)/libgezeiten.so $(OUT)/etgtab.exe $(OUT)/etgtab.inp $(TIDE_COPIED) \
	$(TIDE_ANA)/x64_et34-ana-v80-gnusim.exe $(TIDE_ANA)/projectdir $(TIDE_ANA)/project \
	$(TIDE_ANA)/projects/Auswertung/PRED/600/etm/Auswertung-PRED-600-etm.INI \
	$(TIDE_ET)/commdat-v80/tamurahw-x.dat $(TIDE_ET)/commdat-v80/nonlinear.dat

$(OUT)/libgezeiten.so: gezeiten.c tide.c tide.h ; $(CC) -shared -fPIC -O2 -o $@ gezeiten.c tide.c -lm
$(OUT)/etgtab.exe: etgtab.c tide.c tide.h ; $(CC) -O2 -o $@ etgtab.c tide.c -lm
$(TIDE_ANA)/x64_et34-ana-v80-gnusim.exe: eterna.c tide.c tide.h
	mkdir -p $(@D) && $(CC) -O2 -o $@ eterna.c tide.c -lm
# 004 clears the attributes of etgtab.inp before it writes the file, so an (empty) one must exist.
$(OUT)/etgtab.inp: ; : > $@
$(TIDE_ANA)/projects/Auswertung/PRED/600/etm/Auswertung-PRED-600-etm.INI: ; mkdir -p $(@D) && cp eterna.ini $@
$(TIDE_ANA)/projectdir: ; mkdir -p $(@D) && printf '%s\n' 'projects\Auswertung\PRED\600\etm\' 'PRED\600\etm\' > $@
$(TIDE_ANA)/project: ; mkdir -p $(@D) && echo Auswertung > $@
# Placeholders: the callers check for or copy these (etcpot.uft and the original's runtime DLLs with
# the option "ETGTAB Kopieren"); the stand-ins compute the tide and read none.
$(TIDE_COPIED) $(TIDE_ET)/commdat-v80/tamurahw-x.dat $(TIDE_ET)/commdat-v80/nonlinear.dat:
	mkdir -p $(@D) && echo "placeholder for a file of the original tide program; the stand-ins (stubs/tide.c) do not read it" > $@
