-- Stand-in for the hospital's own data: a few sample items, stores, pharmacies and stock, loaded by run.sh
-- into a new database and used by the tests.
INSERT INTO headoffice VALUES ('HO1', 'CITY HOSPITAL'), ('HO2', 'RIVERSIDE HOSPITAL');
INSERT INTO store VALUES ('ST1', 'MAIN STORE', 'HO1'), ('ST2', 'RIVERSIDE STORE', 'HO2');
INSERT INTO pharmacy VALUES ('PH1', 'OP PHARMACY', 'HO1'), ('PH2', 'RIVERSIDE PHARMACY', 'HO2');

INSERT INTO medcategory VALUES ('MC1', 'TABLETS', 'TAB', 'Y'), ('MC2', 'SYRUPS', 'SYP', 'Y');
INSERT INTO medgroup VALUES ('MG1', 'ANALGESICS'), ('MG2', 'ANTIBIOTICS');
INSERT INTO medgencomb VALUES ('CM1', 'PARACETAMOL'), ('CM2', 'AMOXICILLIN');
INSERT INTO medmanuf VALUES ('MF1', 'SUNRISE PHARMA'), ('MF2', 'NORTHWIND LABS'), ('MF3', 'O''NEIL & SONS');
INSERT INTO medtype VALUES ('MT1', 'DRUG');
INSERT INTO medunit VALUES ('UN1', 'STRIP', 'STP'), ('UN2', 'BOTTLE', 'BTL');
INSERT INTO medtax VALUES ('TX1', 'GST 12%', 6, 6);

INSERT INTO meddesc (it_code, itc_desc, itc_alias, mc_code, mg_code, cm_code, mf_code, mt_code, un_code, tx_code,
                     itc_purtype, itc_mrptype, itc_fretype, itn_margin, itn_mrp, itn_originalmrp, itn_strip, itn_pack, itn_breakqty)
VALUES ('IT001', 'PARACET 500 TABLET', 'PCM500', 'MC1', 'MG1', 'CM1', 'MF1', 'MT1', 'UN1', 'TX1', '1', '1', '0', 10, 25.50, 27.00, 10, 1, 10),
       ('IT002', 'PARACET SYRUP 60ML', 'PCMSYP', 'MC2', 'MG1', 'CM1', 'MF1', 'MT1', 'UN2', 'TX1', '1', '1', '0', 10, 42.00, 42.00, 1, 1, 0),
       ('IT003', 'AMOXY 250 CAPSULE', 'AMX250', 'MC1', 'MG2', 'CM2', 'MF2', 'MT1', 'UN1', 'TX1', '1', '1', '0', 12, 68.00, 70.00, 10, 1, 10),
       ('IT004', 'AMOXY DRY SYRUP', 'AMXDS', 'MC2', 'MG2', 'CM2', 'MF2', 'MT1', 'UN2', 'TX1', '1', '1', '0', 12, 55.00, 55.00, 1, 1, 0),
       ('IT005', 'PARACET 650 TABLET', 'PCM650', 'MC1', 'MG1', 'CM1', 'MF2', 'MT1', 'UN1', 'TX1', '1', '1', '0', 10, 30.00, 30.00, 10, 1, 10),
       ('IT006', 'CHILDREN''S COUGH LOZENGES', 'CCL', 'MC1', NULL, NULL, 'MF3', 'MT1', 'UN1', 'TX1', '1', '1', '0', 10, 45.00, 45.00, 10, 1, 0);
INSERT INTO pstbarcode VALUES ('8901000000011', 'IT001'), ('8901000000028', 'IT002'), ('8901000000035', 'IT003'),
                              ('8901000000042', 'IT004'), ('8901000000059', 'IT005');

INSERT INTO supplier VALUES ('SU1', 'MEDLINE DISTRIBUTORS'), ('SU2', 'CITY AGENCIES');
INSERT INTO supdetl VALUES ('SU1', 'MF1'), ('SU2', 'MF1');

INSERT INTO pststock VALUES ('ST1', 'IT001', 'B101', '2099-06-30', 100), ('ST1', 'IT001', 'B100', '2025-01-31', 0),
                            ('ST2', 'IT001', 'B201', '2098-12-31', 30), ('ST1', 'IT003', 'B103', '2098-03-31', 50),
                            ('ST1', 'IT004', 'B104', '2020-05-31', 20);
INSERT INTO phstock VALUES ('PH1', 'IT001', 'B101', '2099-01-31', 10), ('PH1', 'IT002', 'B102', '2098-08-31', 15),
                           ('PH2', 'IT002', 'B202', '2097-02-28', 5), ('PH1', 'IT004', 'B104', '2021-01-31', 3);

INSERT INTO purchase VALUES ('ST1', 'IT001', '2026-03-10', 1.50), ('ST1', 'IT001', '2026-06-15', 1.75),
                            ('ST1', 'IT003', '2026-05-01', 4.20), ('ST2', 'IT001', '2026-09-01', 1.80);
INSERT INTO sale VALUES ('PH1', 'IT001', '2026-07-01', 2.00), ('PH1', 'IT001', '2026-08-20', 2.10);

INSERT INTO reorderlevel VALUES ('ST1', 'IT001', 500, 50, 60, 80, 100, 200), ('ST1', 'IT003', 300, 30, 40, 50, 60, 100);
