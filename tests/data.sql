-- The tests' own rows (codes start with T); every test starts from them.
DELETE FROM med_request_lines WHERE req_no LIKE 'T%';
DELETE FROM med_requests WHERE req_no LIKE 'T%';
DELETE FROM request_numbers WHERE ho_code LIKE 'T%';
DELETE FROM user_menus WHERE ho_code LIKE 'T%';
DELETE FROM menus WHERE cmenu_uniqueid = 'MRCAN' AND module = 'TX';
DELETE FROM allergies WHERE pt_no LIKE 'T%';
DELETE FROM stock_batches WHERE ou_code LIKE 'T%';
DELETE FROM med_package_items WHERE co_code LIKE 'T%';
DELETE FROM med_packages WHERE co_code LIKE 'T%';
DELETE FROM pharmacy_medicines WHERE ph_code LIKE 'T%';
DELETE FROM medicines WHERE itc_code LIKE 'T%';
DELETE FROM generics WHERE gen_code LIKE 'T%';
DELETE FROM visits WHERE vsc_slno LIKE 'T%';
DELETE FROM admissions WHERE ip_no LIKE 'T%';
DELETE FROM patients WHERE pt_no LIKE 'T%';
DELETE FROM counters WHERE cac_code LIKE 'T%';
DELETE FROM pharmacies WHERE ph_code LIKE 'T%';
DELETE FROM outlets WHERE ou_code LIKE 'T%';
DELETE FROM doctors WHERE do_code LIKE 'T%';
DELETE FROM users WHERE user_code LIKE 'T%';
INSERT INTO hospital_settings SELECT 2 WHERE NOT EXISTS (SELECT 1 FROM hospital_settings);
INSERT INTO outlets VALUES ('TPO1', 'Test Pharmacy Outlet', 'H', NULL), ('TPO2', 'Test Second Outlet', 'H', NULL),
  ('TNS1', 'Test Ward', 'L', 'TPH1'), ('TNS2', 'Test High Ward', 'H', 'TPH2');
INSERT INTO pharmacies VALUES ('TPH1', 'Test Pharmacy', 'TPO1', 'Y'), ('TPH2', 'Test Second Pharmacy', 'TPO2', 'Y');
INSERT INTO counters VALUES ('TCA1', 'TH', 'TPO1', 'N');
INSERT INTO doctors VALUES ('TD1', 'Tdoc Alpha'), ('TD2', 'Tdoc Beta');
INSERT INTO users VALUES ('TU1', 'Test Nurse'), ('TU2', 'Test Clerk');
INSERT INTO patients VALUES ('TP1', 'Test Patient', 'M', current_date - interval '40 years 2 months 3 days', 'R', 'I'),
  ('TP2', 'Test Visitor', 'F', current_date - interval '30 years', 'C', 'C'),
  ('TP3', 'Test Blocked', 'F', current_date - interval '50 years', 'R', 'I');
INSERT INTO admissions VALUES ('TIP1', 'TP1', 'TNS1', 'Ward', 'Room 7', 'B7', now() - interval '1 day', 'SC', NULL, 'N'),
  ('TIP3', 'TP3', 'TNS1', 'Ward', 'Room 8', 'B8', now() - interval '1 day', 'SC', NULL, 'Y');
INSERT INTO visits VALUES ('TV1', 'TP2', current_date);
INSERT INTO generics VALUES ('TG1', 'Tgen Paracet'), ('TG2', 'Tgen Amoxy'), ('TG3', 'Tgen Allergen');
INSERT INTO medicines VALUES ('TM1', 'Tmed Paracet Tab', 'TG1', 2.50, 'Y', 10, 'S', 10, 1, 'Y'),
  ('TM2', 'Tmed Amoxy Cap', 'TG2', 6.00, 'N', 0, 'S', 10, 1, 'Y'), ('TM3', 'Tmed Allergen Tab', 'TG3', 1.00, 'N', 0, 'S', 10, 1, 'Y'),
  ('TM4', 'Tmed Paracet Syrup', 'TG1', 30.00, 'N', 0, 'S', 1, 1, 'N'), ('TM5', 'Tmed Paracet Drops', 'TG1', 12.00, 'N', 0, 'S', 1, 1, 'Y');
INSERT INTO pharmacy_medicines VALUES ('TPH1', 'TM1'), ('TPH1', 'TM2'), ('TPH1', 'TM3'), ('TPH1', 'TM4'), ('TPH2', 'TM5');
INSERT INTO stock_batches VALUES ('TPO1', 'TM1', 'B1', 'S', 20, 4), ('TPO1', 'TM1', 'B2', 'S', 5, 0), ('TPO1', 'TM2', 'B1', 'S', 3, 0);
INSERT INTO allergies VALUES ('TP1', 'TG3');
INSERT INTO med_packages VALUES ('TCO1', 'Tpack Fever'), ('TCO2', 'Tpack Mixed');
INSERT INTO med_package_items VALUES ('TCO1', 'TM1', 10), ('TCO1', 'TM2', 2), ('TCO2', 'TM1', 1), ('TCO2', 'TM5', 1), ('TCO2', 'TM3', 1);
INSERT INTO menus VALUES ('MRCAN', 'TX', 'Medicine request cancel') ON CONFLICT DO NOTHING;
INSERT INTO user_menus VALUES ('TH', 'TU1', 'NS', 'MRCAN', 'Y'), ('TH', 'TU1', 'PB', 'ALLOW_LOOSE_ONLY_FOR_BREAKABLE_ITEM', 'N'),
  ('TH', 'TU2', 'NS', 'MRCAN', 'N'), ('TH', 'TU2', 'NS', 'PAYMNTMODEEDIT', 'N'), ('TH', 'TU2', 'NS', 'ALLOWTODELETE', 'N');
-- A billed request, a doctor's pending one (PMR) and a discharge-summary one with a cancelled line, all of TIP1.
INSERT INTO med_requests (req_no, ho_code, pt_no, ip_no, do_code, ph_code, ou_code, req_date, priority, dis_advice, payment_mode, remarks, user_code, status, module)
  VALUES ('TR1', 'TH', 'TP1', 'TIP1', 'TD1', 'TPH1', 'TNS1', now() - interval '3 hours', 'L', 'N', 'I', 'first', 'TU1', 'N', 'NS'),
         ('TR2', 'TH', 'TP1', 'TIP1', 'TD2', 'TPH1', 'TNS1', now() - interval '2 hours', 'L', 'Y', 'I', NULL, 'TU1', 'P', 'PI'),
         ('TR3', 'TH', 'TP1', 'TIP1', 'TD1', 'TPH1', 'TNS1', now() - interval '1 hours', 'L', 'N', 'I', NULL, 'TU1', 'N', 'DS');
INSERT INTO med_request_lines (req_no, item_slno, itc_code, ph_code, qty, loose, unit_amount, amount, sale_qty, sale_loose, cancel_qty, bill_no, canceled)
  VALUES ('TR1', 1, 'TM1', 'TPH1', 4, 0, 2.50, 10.00, 4, 0, 0, 'B100', 'N'), ('TR1', 2, 'TM2', 'TPH1', 3, 2, 6.00, 18.00, 1, 1, 0, 'B100', 'N'),
         ('TR2', 1, 'TM2', 'TPH1', 2, 0, 6.00, 12.00, 0, 0, 0, NULL, 'N'),
         ('TR3', 1, 'TM3', 'TPH1', 1, 0, 1.00, 1.00, 0, 0, 1, NULL, 'Y'), ('TR3', 2, 'TM1', 'TPH1', 2, 0, 2.50, 5.00, 0, 0, 0, NULL, 'N');
