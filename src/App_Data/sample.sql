-- Sample data for trying the page (scripts/start --sample). Sign in with UserCode U1, HoCode H1, OutletCode NS1
-- (nursing station), or CACounterCode CA1 and CAMedReqToOuCode PHO1 (care desk).
DELETE FROM med_request_lines WHERE req_no LIKE 'H1-%';
DELETE FROM med_requests WHERE req_no LIKE 'H1-%';
DELETE FROM request_numbers WHERE ho_code = 'H1';
INSERT INTO hospital_settings SELECT 2 WHERE NOT EXISTS (SELECT 1 FROM hospital_settings);
INSERT INTO outlets VALUES ('PHO1', 'Main Pharmacy Outlet', 'H', NULL), ('PHO2', 'Casualty Pharmacy Outlet', 'H', NULL),
  ('NS1', 'Ward 1 Nursing Station', 'L', 'PH1') ON CONFLICT DO NOTHING;
INSERT INTO pharmacies VALUES ('PH1', 'Main Pharmacy', 'PHO1', 'Y'), ('PH2', 'Casualty Pharmacy', 'PHO2', 'Y') ON CONFLICT DO NOTHING;
INSERT INTO counters VALUES ('CA1', 'H1', 'PHO1', 'Y') ON CONFLICT DO NOTHING;
INSERT INTO doctors VALUES ('D1', 'Dr Anil Kumar'), ('D2', 'Dr Beena Thomas') ON CONFLICT DO NOTHING;
INSERT INTO users VALUES ('U1', 'Nurse Mary') ON CONFLICT DO NOTHING;
INSERT INTO patients VALUES ('P1', 'John Mathew', 'M', '1980-05-10', 'R', 'I'), ('P2', 'Susan Paul', 'F', '1992-11-02', 'C', 'C')
  ON CONFLICT DO NOTHING;
INSERT INTO admissions VALUES ('IP1', 'P1', 'NS1', 'General Ward', 'Room 101', 'B12', now() - interval '2 days', 'SC1', NULL, 'N')
  ON CONFLICT DO NOTHING;
INSERT INTO visits VALUES ('V1', 'P2', current_date) ON CONFLICT DO NOTHING;
INSERT INTO generics VALUES ('G1', 'Paracetamol'), ('G2', 'Amoxicillin'), ('G3', 'Pantoprazole') ON CONFLICT DO NOTHING;
INSERT INTO medicines VALUES ('M1', 'Paracetamol 500mg Tab', 'G1', 2.50, 'Y', 10, 'S', 10, 1, 'Y'),
  ('M2', 'Amoxicillin 250mg Cap', 'G2', 6.00, 'N', 0, 'S', 10, 1, 'Y'), ('M3', 'Pantoprazole 40mg Tab', 'G3', 8.00, 'Y', 15, 'S', 15, 1, 'Y'),
  ('M4', 'Paracetamol Syrup', 'G1', 35.00, 'N', 0, 'S', 1, 1, 'N') ON CONFLICT DO NOTHING;
INSERT INTO pharmacy_medicines VALUES ('PH1', 'M1'), ('PH1', 'M2'), ('PH1', 'M3'), ('PH1', 'M4'), ('PH2', 'M1') ON CONFLICT DO NOTHING;
INSERT INTO stock_batches VALUES ('PHO1', 'M1', 'B1', 'S', 100, 5), ('PHO1', 'M2', 'B1', 'S', 40, 0), ('PHO1', 'M3', 'B1', 'S', 30, 0)
  ON CONFLICT DO NOTHING;
INSERT INTO med_packages VALUES ('CO1', 'Fever Package') ON CONFLICT DO NOTHING;
INSERT INTO med_package_items VALUES ('CO1', 'M1', 10), ('CO1', 'M3', 5) ON CONFLICT DO NOTHING;
INSERT INTO menus VALUES ('MRCAN', 'NS', 'Medicine request cancel'), ('PAYMNTMODEEDIT', 'NS', 'Payment mode edit'),
  ('ALLOWTODELETE', 'NS', 'Change lines of other modules') ON CONFLICT DO NOTHING;
INSERT INTO user_menus VALUES ('H1', 'U1', 'NS', 'MRCAN', 'Y'), ('H1', 'U1', 'NS', 'PAYMNTMODEEDIT', 'N') ON CONFLICT DO NOTHING;
