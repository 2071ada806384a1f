; Kalibriertabelle LCR G-123 (soll = Zaehlerstand, ist = Wert in mGal, faktor = Intervallfaktor)
LCR G-123 01.01.2000 31.12.2099 MF: 1.0 MG: 1.00000 K: 0.215
HT: 3400 3400.000 1.00010
HT: 3500 3500.010 1.00010
HT: 3600 3600.020 1.00010
