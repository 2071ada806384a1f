# libprofile.so from profile.c: stands in for the INI functions of kernel32.dll (GetPrivateProfileString and its kin).
STUBS += $(OUT)/libprofile.so
$(OUT)/libprofile.so: profile.c ; $(CC) -shared -fPIC -O2 -o $@ $<
