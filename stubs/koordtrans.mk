# libkoordtrans.so from koordtrans.c: stands in for koordtrans.dll (ETRS89 <-> UTM through PROJ).
STUBS += $(OUT)/libkoordtrans.so
$(OUT)/libkoordtrans.so: koordtrans.c ; $(CC) -shared -fPIC -O2 -o $@ $< -lproj -lm
