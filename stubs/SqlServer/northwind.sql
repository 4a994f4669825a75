CREATE TABLE employees (employeeid INT, lastname TEXT, firstname TEXT, title TEXT, notes TEXT);
INSERT INTO employees VALUES (1, 'Hale', 'Ada', 'Sales Manager', 'Runs north & east'),
	(2, 'Moss', 'Ben', 'Sales Rep', 'Orders < 10 go to Ada'),
	(3, 'Kerr', 'Cleo', 'Clerk', NULL);
CREATE TABLE orders (orderid INT, employeeid INT, orderdate DATETIME);
INSERT INTO orders VALUES (101, 1, '1997-11-03'), (102, 2, '1997-12-20'),
	(201, 1, '1998-01-15'), (202, 3, '1998-02-02'), (203, 1, '1998-04-30');
