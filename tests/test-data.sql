-- The tests' own rows. Amounts keep 3 decimals, other figures 2.
INSERT INTO HOSPITAL_SETTINGS VALUES (3, 2);
INSERT INTO STORES VALUES ('T1', 'Test Store', NULL), ('T2', 'Processed Store', '2026-10-31 00:00:00');
INSERT INTO STORE_PARAMETERS VALUES ('T1', 'HO1', 2), ('T2', 'HO1', 0);
-- Qty in Pack (ITN_STRIP) 3, Pack in Box (ITN_PACK) 4.
INSERT INTO ITEMS VALUES
    ('A001', 'Amoxicillin 250mg Capsule', 'Antibiotics', 'Capsules', 2, 4, 3, 'N', 'N', 3, 3, 'N', 'Y'),
    ('A002', 'Cetirizine 10mg Tablet', 'Antihistamines', 'Tablets', 2, 4, 3, 'N', 'N', 3, 3, 'N', 'Y'),
    ('A003', 'Gauze Swab', 'Surgicals', 'Dressings', 2, 4, 3, 'N', 'N', 3, 3, 'N', 'N'),
    ('A004', 'Ibuprofen 400mg Tablet', 'Analgesics', 'Tablets', 2, 4, 3, 'N', 'N', 3, 3, 'N', 'Y'),
    ('A005', 'Ranitidine 150mg Tablet', 'Antacids', 'Tablets', 2, 4, 3, 'N', 'N', 3, 3, 'N', 'Y'),
    ('A006', 'Zinc Sulphate Syrup', 'Supplements', 'Syrups', 2, 4, 3, 'N', 'N', 3, 3, 'N', 'Y');
INSERT INTO SUPPLIERS VALUES ('SU01', 'Abbott Healthcare'), ('SU02', 'Cable Pharma Distributors'), ('SU03', 'Medline Traders');
INSERT INTO TAXES VALUES ('TX01', 'GST 5%', 5, 5, 5, 'G5', 'N'), ('TX02', 'EXEMPTED MEDICINES TAX FREE', 0, 0, 0, 'EX', 'N');
-- A001: batch A1 partly issued (60 of 100 left), batch A2 untouched. A004: both batches untouched.
INSERT INTO OPENING_STOCK (ID, ITC_DOCNO, ITD_DOCDT, DOC_TYPE, HO_CODE, STORE_CODE, ITEM_CODE, SU_CODE, BATCH_NO, BATCH_REQD, EXP_DATE,
                           QTY, PUR_TYPE, PUR_RATE, MRP_TYPE, ORIGINAL_MRP, MRP, TAX_CODE, ITN_STRIP, ITN_PACK) VALUES
    (1, 'OS1', '2026-04-01 00:00:00', 'O', 'HO1', 'T1', 'A001', 'SU01', 'A1', 'Y', '2028-06-30 00:00:00', 100, 'N', 1.5, 'N', 3, 3, 'TX01', 3, 4),
    (2, 'OS2', '2026-04-01 00:00:00', 'O', 'HO1', 'T1', 'A001', 'SU02', 'A2', 'Y', '2028-06-30 00:00:00', 50, 'N', 2, 'N', 3, 3, 'TX01', 3, 4),
    (3, 'OS3', '2026-04-01 00:00:00', 'O', 'HO1', 'T1', 'A004', 'SU01', 'X1', 'Y', '2028-06-30 00:00:00', 50, 'N', 2, 'N', 3, 3, 'TX01', 3, 4),
    (4, 'OS4', '2026-04-01 00:00:00', 'O', 'HO1', 'T1', 'A004', 'SU02', 'X2', 'Y', '2028-06-30 00:00:00', 30, 'N', 2, 'N', 3, 3, 'TX01', 3, 4);
INSERT INTO BATCH_STOCK VALUES ('T1', 'A001', 'A1', 60, 1.5), ('T1', 'A001', 'A2', 50, 2), ('T1', 'A004', 'X1', 50, 2), ('T1', 'A004', 'X2', 30, 2);
