CREATE TABLE Customers (
    CustomerID nchar(5) NOT NULL PRIMARY KEY,
    Region nvarchar(15) NULL
);
INSERT INTO Customers (CustomerID, Region) VALUES ('ALFKI', NULL);
INSERT INTO Customers (CustomerID, Region) VALUES ('BSBEV', NULL);
INSERT INTO Customers (CustomerID, Region) VALUES ('BOTTM', 'BC');
