STUBS += $(OUT)/libprofile.so
$(OUT)/libprofile.so: profile.c ; $(CC) -shared -fPIC -O2 -o $@ $<
