INSERT INTO TBL_Group VALUES (1);
INSERT INTO TBL_Category_File VALUES (10, 'Acme', 1), (11, 'Welvatra Labs', 1), (12, 'Beta Pharma', 1);
INSERT INTO TBL_Category_Item_File VALUES
    (100, 10, 'Paracetamol 500mg', 'LOT-A1', '2027-03-31', '4800001', 'Tablet', 'Box', 100, 120, 150.5, 110),
    (101, 10, 'Paracetamol 500mg', 'LOT-A2', '2028-05-31', '4800001', 'Tablet', 'Box', 100, 120, 150.5, 110),
    (102, 11, 'Vitamin C', 'WELVATRA-9', '2040-01-01', '0', 'Syrup', 'Bottle', 50, 60, 75, 55),
    (110, 10, 'Amoxicillin 250mg', 'LOT-M1', '2027-06-30', '4800110', 'Capsule', 'Box', 200, 220, 250, 210),
    (111, 10, 'Amoxicillin 250mg', 'LOT-M2', '2027-09-30', '4800110', 'Capsule', 'Box', 200, 220, 250, 210),
    (112, 12, 'Amoxicillin 250mg', 'LOT-B1', '2027-09-30', '4800112', 'Capsule', 'Box', 190, 210, 240, 200),
    (120, 10, 'Cetirizine 10mg', 'LOT-C1', '2027-02-28', '4800120', 'Tablet', 'Box', 30, 35, 40, 32),
    (130, 10, 'Loratadine 10mg', 'LOT-L1', '2027-02-28', '4800130', 'Tablet', 'Box', 30, 35, 40, 32),
    (140, 10, 'Ibuprofen 200mg', 'LOT-I1', '2027-04-30', '4800140', 'Tablet', 'Box', 60, 70, 80, 65),
    (141, 10, 'Mefenamic Acid 500mg', 'LOT-F1', '2027-04-30', '4800141', 'Capsule', 'Box', 60, 70, 80, 65),
    (150, 10, 'Mom$.$s Ferrous & Folic', 'LOT-F2', '2027-04-30', '4800150', 'Tablet', 'Box', 60, 70, 80, 65);
INSERT INTO TBL_Stocks_Balances VALUES (100, 5), (101, 7), (102, 3);
INSERT INTO TBL_Orders VALUES
    (5001, '2026-12-01', 'Mercy Hospital', '1 Main St', 'PO-77 net 30', 12345.5, 'Sale', 'Delivered', 'OR-123', 'jdoe'),
    (5003, '2026-12-03', 'Ward Pharmacy', '3 Side St', 'COD', 80, 'Sale', NULL, 'OR-300', 'jdoe'),
    (5004, '2026-12-04', 'City Clinic', '4 Side St', 'COD', 80, 'Sale', 'Delivered', 'OR ward-2', 'jdoe'),
    (5005, '2026-12-05', 'Hill Clinic', '5 Side St', 'forward dated', 80, 'Sale', 'Delivered', 'OR-500', 'jdoe');
INSERT INTO TBL_Orders_Detail VALUES (5001, 100, 'Paracetamol 500mg', 10, 'Box', 150.5, 1505), (5001, 102, 'Vitamin C', 2, 'Bottle', 75, 150);
INSERT INTO TBL_Users VALUES (1, 'Cruz', 'Ana', 'B');
INSERT INTO TBL_Physical_Count VALUES (900, 'December count', '2026-12-15', 1);
INSERT INTO TBL_Physical_Count_Details VALUES (900, 100, 5, NULL, NULL), (900, 102, 3, NULL, NULL), (900, 140, 8, NULL, NULL), (900, 141, 4, NULL, NULL);
