STUBS += $(OUT)/libkoordtrans.so
$(OUT)/libkoordtrans.so: koordtrans.c ; $(CC) -shared -fPIC -O2 -o $@ $< -lproj -lm
