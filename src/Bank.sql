CREATE TABLE Bank (bankid INT PRIMARY KEY, bankname_e NVARCHAR(30), bankname_a NVARCHAR(30));
INSERT INTO Bank (bankid, bankname_e, bankname_a) VALUES
(1, 'National Bank of Egypt', 'البنك الأهلي المصري'),
(2, 'Arab Bank', 'البنك العربي'),
(3, 'Al Rajhi Bank', 'مصرف الراجحي'),
(4, 'Banque Misr', 'بنك مصر');
