STUBS += $(OUT)/libschwaus.so
$(OUT)/libschwaus.so: schwaus.c ; $(CC) -shared -fPIC -O2 -o $@ $< -lm
