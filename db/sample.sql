-- Sample data: sign in as user U01 at outlet OU1.
INSERT INTO clinic VALUES ('HO1', 'City Clinic');
INSERT INTO outlet VALUES
    ('OU1', 'Ward Store', 'S', 'HO1', DATE '2024-01-01'),
    ('OU2', 'Lab Store', 'S', 'HO1', NULL),
    ('PH1', 'Main Pharmacy', 'P', 'HO1', DATE '2024-01-01');
INSERT INTO app_user VALUES ('U01', 'Asha Nair', 'HO1');
INSERT INTO user_menu VALUES ('U01', 'IT', 'S', 'Stock Consumption'), ('U01', 'IT', 'S', 'Patient Wise Consumption');
INSERT INTO patient VALUES ('P0001', 'Ravi Kumar'), ('P0002', 'Meena Das');
INSERT INTO category VALUES ('TAB', 'Tablets', 'Y'), ('CON', 'Consumables', 'N');
INSERT INTO item VALUES
    ('IT001', 'Paracetamol 500mg', 'TAB', 'Y', 10, 'N', 'P'),
    ('IT002', 'Gauze Roll', 'CON', 'N', 0, 'B', 'P'),
    ('IT003', 'Syringe 5ml', 'CON', 'N', 0, 'S', 'P'),
    ('IT004', 'Cotton Pack', 'CON', 'N', 0, 'N', 'P');
-- IT001: an expired batch, two in stock, one without stock; IT004: no stock left.
INSERT INTO stock VALUES
    ('OU1', 'IT001', 'PA01', 'GRN', '1001', '1', current_date - 30, 5, 0, 20, 1, 1, 0),
    ('OU1', 'IT001', 'PA02', 'GRN', '1002', '1', current_date + 180, 10, 4, 20, 1, 1, 0),
    ('OU1', 'IT001', 'PA03', 'GRN', '1003', '1', current_date + 360, 20, 0, 20, 1, 1, 0),
    ('OU1', 'IT001', 'PA04', 'GRN', '1004', '1', current_date + 540, 0, 0, 20, 1, 1, 0),
    ('OU1', 'IT002', 'GZ01', 'GRN', '1005', '1', current_date + 365, 50, 0, 120, 2, 3, 0),
    ('OU1', 'IT003', 'SY01', 'GRN', '1006', '1', current_date + 365, 30, 0, 50, 5, 1, 0),
    ('OU1', 'IT004', 'CT01', 'GRN', '1007', '1', current_date + 365, 0, 0, 15, 1, 1, 0);
-- This month is open at OU1; an earlier month was processed.
INSERT INTO stock_month VALUES
    ('OU1', date_trunc('month', current_date), 'O'),
    ('OU1', date_trunc('month', current_date) - interval '2 months', 'C'),
    ('OU2', date_trunc('month', current_date), 'O');
