-- Sample master data for a run: stands in for what the larger system's other screens keep
-- (settings, stores and their parameters, items, suppliers, taxes, batch stock), with one item
-- that already has saved opening stock. The start command loads it into a new database.

INSERT INTO HOSPITAL_SETTINGS (HON_INVENTORYDECIMAL, HON_DECIMAL) VALUES (2, 2);

INSERT INTO STORES (STORE_CODE, STORE_NAME, MONTHLY_PROCESS_DATE) VALUES
    ('MS01', 'Main Pharmacy Store', NULL),
    ('MS02', 'Ward Pharmacy Store', '2026-11-30 00:00:00');

INSERT INTO STORE_PARAMETERS (STORE_CODE, HO_CODE, PSC_CESS) VALUES ('MS01', 'HO1', 1), ('MS02', 'HO1', 0);

INSERT INTO ITEMS (ITEM_CODE, ITEM_NAME, MED_CATEGORY, MED_GROUP, ITN_LPRATE, ITN_PACK, ITN_STRIP, ITC_MRPLESS_STOCKVAL,
                   ITC_PURTYPE, ITN_MRP, ITN_ORIGINALMRP, ITC_MRPTYPE, ITC_BATCHREQD) VALUES
    ('I001', 'Paracetamol 500mg Tablet', 'Analgesics', 'Tablets', 1.5, 10, 10, 'N', 'N', 2.5, 2.5, 'N', 'Y'),
    ('I002', 'Cotton Roll 500g', 'Surgicals', 'Dressings', 85, 5, 1, 'N', 'P', 120, 120, 'P', 'N');

INSERT INTO SUPPLIERS (SU_CODE, SUC_NAME) VALUES
    ('SU01', 'Abbott Healthcare'),
    ('SU02', 'Cable Pharma Distributors'),
    ('SU03', 'Medline Traders');

INSERT INTO TAXES (TX_CODE, TXC_DESC, TXN_PURPER, TXN_SALPER, TXN_MRPPER, TXC_ALIAS, TXC_FREEQTYTAX) VALUES
    ('TX01', 'GST 5%', 5, 5, 5, 'G5', 'N'),
    ('TX02', 'GST 12%', 12, 12, 12, 'G12', 'Y'),
    ('TX03', 'EXEMPTED MEDICINES TAX FREE', 0, 0, 0, 'EX', 'N');

-- I001 has 100 units of batch B1001 as opening stock in MS01; 40 of them have since been issued.
INSERT INTO OPENING_STOCK (ID, ITC_DOCNO, ITD_DOCDT, DOC_TYPE, HO_CODE, STORE_CODE, ITEM_CODE, SU_CODE, BATCH_NO, BATCH_REQD,
                           EXP_DATE, QTY, PUR_TYPE, PUR_RATE, MRP_TYPE, ORIGINAL_MRP, MRP, TAX_CODE, ITN_STRIP, ITN_PACK) VALUES
    (1, 'OS1', '2026-04-01 00:00:00', 'O', 'HO1', 'MS01', 'I001', 'SU01', 'B1001', 'Y', '2028-06-30 00:00:00', 100, 'N', 1.5, 'N', 2.5, 2.5, 'TX01', 10, 10);

INSERT INTO BATCH_STOCK (STORE_CODE, ITEM_CODE, BATCH_NO, QTY, PUR_RATE) VALUES ('MS01', 'I001', 'B1001', 60, 1.5);
