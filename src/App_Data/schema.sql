-- Tables of the medicine request page (PostgreSQL). Plainest form: codes are text, flags are Y/N.
CREATE TABLE IF NOT EXISTS hospital_settings (hospital_decimal int NOT NULL DEFAULT 2);
CREATE TABLE IF NOT EXISTS request_numbers (ho_code text PRIMARY KEY, last_no int NOT NULL DEFAULT 0);
CREATE TABLE IF NOT EXISTS patients (pt_no text PRIMARY KEY, pt_name text NOT NULL, gender text NOT NULL,
  birth_date date, pt_type text, phip_paytype text);
CREATE TABLE IF NOT EXISTS outlets (ou_code text PRIMARY KEY, ou_name text NOT NULL, req_priority text NOT NULL DEFAULT 'L',
  default_ph_code text);
CREATE TABLE IF NOT EXISTS admissions (ip_no text PRIMARY KEY, pt_no text NOT NULL REFERENCES patients,
  ou_code text REFERENCES outlets, room_type text, room text, bed_no text, admit_date timestamp NOT NULL DEFAULT now(),
  sc_code text, insurance_slno text, block_ip_credit_ph text NOT NULL DEFAULT 'N');
CREATE TABLE IF NOT EXISTS visits (vsc_slno text PRIMARY KEY, pt_no text NOT NULL REFERENCES patients, visit_date date NOT NULL);
CREATE TABLE IF NOT EXISTS pharmacies (ph_code text PRIMARY KEY, ph_name text NOT NULL, ou_code text REFERENCES outlets,
  active text NOT NULL DEFAULT 'Y');
CREATE TABLE IF NOT EXISTS counters (cac_code text PRIMARY KEY, ho_code text NOT NULL, req_ou_code text REFERENCES outlets,
  multi_pharm_req text NOT NULL DEFAULT 'N');
CREATE TABLE IF NOT EXISTS doctors (do_code text PRIMARY KEY, doc_name text NOT NULL);
CREATE TABLE IF NOT EXISTS users (user_code text PRIMARY KEY, user_name text NOT NULL);
CREATE TABLE IF NOT EXISTS generics (gen_code text PRIMARY KEY, gen_name text NOT NULL);
CREATE TABLE IF NOT EXISTS medicines (itc_code text PRIMARY KEY, itc_desc text NOT NULL, gen_code text NOT NULL REFERENCES generics,
  price numeric(12,2) NOT NULL DEFAULT 0, breakable text NOT NULL DEFAULT 'N', break_qty int NOT NULL DEFAULT 0,
  mrp_type text NOT NULL DEFAULT 'S', strip int NOT NULL DEFAULT 1, pack int NOT NULL DEFAULT 1, saleable text NOT NULL DEFAULT 'Y');
CREATE TABLE IF NOT EXISTS pharmacy_medicines (ph_code text REFERENCES pharmacies, itc_code text REFERENCES medicines,
  PRIMARY KEY (ph_code, itc_code));
CREATE TABLE IF NOT EXISTS stock_batches (ou_code text NOT NULL REFERENCES outlets, itc_code text NOT NULL REFERENCES medicines,
  batch_no text NOT NULL, mrp_type text NOT NULL DEFAULT 'S', qty int NOT NULL DEFAULT 0, loose int NOT NULL DEFAULT 0,
  PRIMARY KEY (ou_code, itc_code, batch_no));
CREATE TABLE IF NOT EXISTS allergies (pt_no text REFERENCES patients, gen_code text REFERENCES generics, PRIMARY KEY (pt_no, gen_code));
CREATE TABLE IF NOT EXISTS med_packages (co_code text PRIMARY KEY, coc_desc text NOT NULL);
CREATE TABLE IF NOT EXISTS med_package_items (co_code text REFERENCES med_packages, itc_code text REFERENCES medicines,
  qty int NOT NULL DEFAULT 1, PRIMARY KEY (co_code, itc_code));
CREATE TABLE IF NOT EXISTS menus (cmenu_uniqueid text NOT NULL, module text NOT NULL, menu_name text, PRIMARY KEY (cmenu_uniqueid, module));
CREATE TABLE IF NOT EXISTS user_menus (ho_code text NOT NULL, user_code text NOT NULL REFERENCES users, module text NOT NULL,
  cmenu_uniqueid text NOT NULL, can_delete text NOT NULL DEFAULT 'N', PRIMARY KEY (ho_code, user_code, module, cmenu_uniqueid));
-- status: N open, P requested by a doctor (pending confirmation), Y cancelled. module: NS, CA, DS, PI …
CREATE TABLE IF NOT EXISTS med_requests (req_no text PRIMARY KEY, ho_code text NOT NULL, pt_no text NOT NULL REFERENCES patients,
  ip_no text REFERENCES admissions, vsc_slno text REFERENCES visits, do_code text REFERENCES doctors, ph_code text REFERENCES pharmacies,
  ou_code text REFERENCES outlets, req_date timestamp NOT NULL DEFAULT now(), priority text, dis_advice text NOT NULL DEFAULT 'N',
  payment_mode text, remarks text, user_code text, status text NOT NULL DEFAULT 'N', module text NOT NULL DEFAULT 'NS',
  co_code text REFERENCES med_packages, cancel_reason text);
CREATE TABLE IF NOT EXISTS med_request_lines (req_no text NOT NULL REFERENCES med_requests, item_slno int NOT NULL,
  itc_code text NOT NULL REFERENCES medicines, ph_code text REFERENCES pharmacies, qty int NOT NULL DEFAULT 0, loose int NOT NULL DEFAULT 0,
  unit_amount numeric(12,2) NOT NULL DEFAULT 0, amount numeric(12,2) NOT NULL DEFAULT 0, sale_qty int NOT NULL DEFAULT 0,
  sale_loose int NOT NULL DEFAULT 0, cancel_qty int NOT NULL DEFAULT 0, cancel_loose int NOT NULL DEFAULT 0, bill_no text,
  canceled text NOT NULL DEFAULT 'N', cancel_reason text, PRIMARY KEY (req_no, item_slno));
