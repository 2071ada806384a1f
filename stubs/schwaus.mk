# libschwaus.so from schwaus.c: stands in for schwaus.dll (least-squares adjustment of the gravity network).
STUBS += $(OUT)/libschwaus.so
$(OUT)/libschwaus.so: schwaus.c ; $(CC) -shared -fPIC -O2 -o $@ $< -lm
