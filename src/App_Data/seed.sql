-- Master data for the page: one hospital, one doctor and user, procedures of each type, a scheme, an external lab,
-- an outpatient visit with a consultation and saved investigations, an insured visit, and an admission.
INSERT INTO HOSPITALSETTINGS VALUES ('H01', 2, 'N', 'Y', 'N');
INSERT INTO MULTIHOSPITAL VALUES ('H01', 'Main Hospital', 'Y', 'N', 'N');
INSERT INTO ECLAIMSETTINGS VALUES ('DHALOGINNAME', 'demo'), ('DHALOGINPASSWORD', 'demo'), ('DHADISPOSITIONFLAG', 'PRODUCTION'),
  ('SENDERID', 'MF001'), ('PHSENDERID', 'PH001'), ('EAUTHLINK', 'local'), ('DHALINK', 'local'), ('CEEDLINK', 'local'), ('CEEDSERVICE', 'CEED'),
  ('CEEDUSERNAME', 'demo'), ('CEEDPASSWORD', 'demo'), ('AVMERESERVICE', 'AVMERE'), ('AVMEREUSERNAME', 'demo'), ('AVMEREPASSWORD', 'demo');
INSERT INTO DOCTOR VALUES ('D001', 'Dr. Sara Demo', 'GEN', 'N', 'N', 'N', 'N', 'N', 'N', 'N', 'Y', 'N', 'N', 'N', 'N', 'N');
INSERT INTO USERS VALUES ('U001', 'Sara Demo', 'H01', 'D001'), ('U002', 'Omar Other', 'H01', 'D001');
INSERT INTO USERMENU VALUES ('U001', 'WE', 'INVGSTPRINTRIGHT'), ('U001', 'IN', 'ORDERAPPROVAL');
INSERT INTO PROCEDURES VALUES
  ('L001', 'Complete Blood Count', 'CBC', '85025', 1, 'GEN', 50, 60, 'Y', 7, 'N', 'LAB', 'Laboratory', 5, 0, 'N', 'N', 'N', 'N', 'C1'),
  ('L002', 'Lipid Profile', 'Lipids', '80061', 1, 'GEN', 80, 90, 'N', 0, 'N', 'LAB', 'Laboratory', 5, 1, 'Y', 'N', 'N', 'N', 'C1'),
  ('L003', 'Histopathology Biopsy', 'Biopsy', '88305', 1, 'SUR', 200, 220, 'N', 0, 'H', 'LAB', 'Laboratory', 5, 0, 'N', 'N', 'N', 'N', 'C1'),
  ('R001', 'Chest X-Ray', 'CXR', '71046', 2, 'GEN', 120, 130, 'N', 0, 'N', 'RAD', 'Radiology', 5, 0, 'N', 'Y', 'N', 'N', 'C1'),
  ('R002', 'CT Abdomen with Contrast', 'CT Abd', '74177', 2, 'SUR', 900, 950, 'N', 0, 'N', 'RAD', 'Radiology', 5, 0, 'N', 'Y', 'Y', 'N', 'C1'),
  ('I001', 'Electrocardiogram', 'ECG', '93000', 3, 'GEN', 60, 70, 'N', 0, 'N', 'CAR', 'Cardiology', 5, 0, 'N', 'N', 'N', 'N', 'C1'),
  ('T001', 'Nebulisation', 'Neb', '94640', 4, 'GEN', 30, 35, 'N', 0, 'N', 'TRT', 'Treatment', 5, 0, 'N', 'N', 'N', 'N', 'C1');
INSERT INTO FAVOURITE VALUES ('D001', 'L001'), ('D001', 'L002'), ('D001', 'R001'), ('D001', 'I001');
INSERT INTO SCHEMEPROC VALUES ('S01', 'L001', 45, 55, 'N', 'Y'), ('S01', 'R002', 850, 900, 'Y', 'Y');
INSERT INTO ICDMASTER VALUES ('J18.9', 'Pneumonia, unspecified'), ('R50.9', 'Fever, unspecified');
INSERT INTO ICDPROCMAP VALUES ('J18.9', 'L001'), ('J18.9', 'R001');
INSERT INTO CPTMASTER VALUES ('85025', 'Blood count; complete (CBC)'), ('71046', 'Radiologic examination, chest; 2 views'), ('80061', 'Lipid panel');
INSERT INTO EXTERNALLAB VALUES ('LAB1', 'City Reference Lab', 'orders@cityreflab.example'), ('LAB2', 'North Pathology', 'desk@northpath.example');
INSERT INTO CUSTOMER VALUES ('CASH', 'Cash', 0), ('C01', 'Gulf Insurance', 1000);
INSERT INTO PATIENT VALUES ('P001', 'Ali Hassan', 'ali.hassan@example.com', '0501234567'), ('P002', 'Mona Saleh', 'mona.saleh@example.com', '0507654321');
INSERT INTO INSURANCE VALUES ('INS1', 'P002', 'C01', 'S01', 500, 'N');
INSERT INTO VISIT VALUES ('V001', 'P001', 'D001', '2026-12-15', '', 'CASH', 'Y', 'O', 'N', 'N', 'Y'),
  ('V002', 'P002', 'D001', '2026-12-15', 'INS1', 'C01', 'Y', 'O', 'N', 'N', 'Y');
INSERT INTO OPCONSULT (OPN_KEY, VISIT_NO, PT_NO, DO_CODE, DOCTORSCOMMENT, OTHERINVGST, OTHERDIAGNOSIS, OPC_DRAFT, PRIORITY, EAUTHID, EAUTHFILENAME)
  VALUES (1, 'V001', 'P001', 'D001', 'Review after results', '', 'Fever', 'N', 'L', '', '');
INSERT INTO DIAGNOSIS VALUES ('P001', 1, 'D001', 'J18.9', 1), ('P001', 1, 'D001', 'R50.9', 2);
INSERT INTO INVESTIGATION (OPN_KEY, PT_NO, VISIT_NO, DO_CODE, PD_CODE, ITEMSLNO, QTY, RATE, TOOTH, REMARKS, SCHEME, APPROVALREQUIRED, APPROVALSTATUS,
  APPREQREQUEST, BILLED, BILLDATE, FUTUREDATE, REQUESTEDDATE, ORDER_DATE, PRIORITY, OUTLETCODE, LB_CODE, EXCLUDECREDITLIMIT, DOCRATEEDITED, USER_CODE,
  HO_CODE, PLAIN, IVCONTRAST, RECTALCONTRAST, ORALCONTRAST, MANNITOL, STATUS) VALUES
  (1, 'P001', 'V001', 'D001', 'L001', 1, 1, 50, '', '', 'N', 'N', '', 'N', 'Y', '13/12/2026 09:30:00 AM', '', '', '13/12/2026 09:00:00 AM', 'L', 'LAB', 'LAB1', 'N', 'N', 'U001', 'H01', '', '', '', '', '', 'A'),
  (1, 'P001', 'V001', 'D001', 'R001', 2, 1, 120, '', 'Fever for 3 days', 'N', 'N', '', 'N', 'N', '', '', '', '13/12/2026 09:00:00 AM', 'L', 'RAD', 'LAB1', 'N', 'N', 'U001', 'H01', 'Y', 'N', 'N', 'N', '', 'A');
INSERT INTO IPADMISSION VALUES ('IP001', 'P001', 'D001', 'D', ''), ('IP002', 'P002', 'D001', '', '');
