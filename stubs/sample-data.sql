-- Sample masters for ./run.sh start: the larger program keeps the income groups and accounts.
INSERT INTO fa_income_group (dm_grcode, dm_grdesc) VALUES
    ('G01', 'Consultation'), ('G02', 'Laboratory'), ('G03', 'Radiology'), ('G04', 'Pharmacy'),
    ('G05', 'Room Rent'), ('G06', 'Surgery'), ('G07', 'Physiotherapy'), ('G08', 'Ambulance'),
    ('G09', 'Dialysis'), ('G10', 'Blood Bank'), ('G11', 'Cardiology'), ('G12', 'Dental'),
    ('G13', 'Emergency'), ('G14', 'ICU Charges'), ('G15', 'Nursing'), ('G16', 'Oncology'),
    ('G17', 'Ophthalmology'), ('G18', 'Vaccination')
ON CONFLICT DO NOTHING;

INSERT INTO fa_account_master (nacc_code, cacc_desc) VALUES
    (4001, 'OP Consultation Income'), (4002, 'Laboratory Income'), (4003, 'Radiology Income'),
    (4004, 'Pharmacy Sales'), (4005, 'Room Rent Income'), (4006, 'Surgery Income'),
    (4007, 'Other Medical Income'), (4008, 'Ambulance Income')
ON CONFLICT DO NOTHING;
