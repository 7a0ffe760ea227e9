-- Northwind schema for the jobs of both parts: three tables, their stored procedures and a few sample rows.
DROP DATABASE IF EXISTS Northwind;
CREATE DATABASE Northwind CHARACTER SET utf8mb4;
USE Northwind;

CREATE TABLE Customers (
	CustomerID NCHAR(5) NOT NULL PRIMARY KEY,
	CompanyName NVARCHAR(40) NOT NULL,
	ContactName NVARCHAR(30) NULL,
	ContactTitle NVARCHAR(30) NULL,
	Address NVARCHAR(60) NULL,
	City NVARCHAR(15) NULL,
	Region NVARCHAR(15) NULL,
	PostalCode NVARCHAR(10) NULL,
	Country NVARCHAR(15) NULL,
	Phone NVARCHAR(24) NULL,
	Fax NVARCHAR(24) NULL
);

CREATE TABLE Orders (
	OrderID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
	CustomerID NCHAR(5) NULL,
	EmployeeID INT NULL,
	OrderDate DATETIME NULL,
	RequiredDate DATETIME NULL,
	ShippedDate DATETIME NULL,
	ShipVia INT NULL,
	Freight DECIMAL(19,4) NULL DEFAULT 0,
	ShipName NVARCHAR(40) NULL,
	ShipAddress NVARCHAR(60) NULL,
	ShipCity NVARCHAR(15) NULL,
	ShipRegion NVARCHAR(15) NULL,
	ShipPostalCode NVARCHAR(10) NULL,
	ShipCountry NVARCHAR(15) NULL,
	FOREIGN KEY (CustomerID) REFERENCES Customers (CustomerID)
);

CREATE TABLE `Order Details` (
	OrderID INT NOT NULL,
	ProductID INT NOT NULL,
	UnitPrice DECIMAL(19,4) NOT NULL DEFAULT 0,
	Quantity SMALLINT NOT NULL DEFAULT 1,
	Discount FLOAT NOT NULL DEFAULT 0,
	PRIMARY KEY (OrderID, ProductID),
	FOREIGN KEY (OrderID) REFERENCES Orders (OrderID)
);

DELIMITER //

CREATE PROCEDURE usp_GetCustomersByCountry(IN Country NVARCHAR(15))
	SELECT c.* FROM Customers c WHERE c.Country = Country //

CREATE PROCEDURE usp_GetOrdersByCountry(IN Country NVARCHAR(15))
	SELECT o.* FROM Orders o JOIN Customers c ON c.CustomerID = o.CustomerID WHERE c.Country = Country //

CREATE PROCEDURE usp_GetOrder_DetailsByCountry(IN Country NVARCHAR(15))
	SELECT d.* FROM `Order Details` d JOIN Orders o ON o.OrderID = d.OrderID
	JOIN Customers c ON c.CustomerID = o.CustomerID WHERE c.Country = Country //

CREATE PROCEDURE usp_GetOrdersByCustomerID(IN CustomerID NCHAR(5))
	SELECT o.* FROM Orders o WHERE o.CustomerID = CustomerID //

CREATE PROCEDURE usp_GetOrder_DetailsByOrderID(IN OrderID INT)
	SELECT d.* FROM `Order Details` d WHERE d.OrderID = OrderID //

CREATE PROCEDURE usp_GetCustomerByID(IN CustomerID NCHAR(5))
	SELECT c.* FROM Customers c WHERE c.CustomerID = CustomerID //

CREATE PROCEDURE usp_InsertCustomer(IN CustomerID NCHAR(5), IN CompanyName NVARCHAR(40), IN ContactName NVARCHAR(30),
	IN ContactTitle NVARCHAR(30), IN Address NVARCHAR(60), IN City NVARCHAR(15), IN Region NVARCHAR(15),
	IN PostalCode NVARCHAR(10), IN Country NVARCHAR(15), IN Phone NVARCHAR(24), IN Fax NVARCHAR(24))
	INSERT INTO Customers (CustomerID, CompanyName, ContactName, ContactTitle, Address, City, Region, PostalCode, Country, Phone, Fax)
	VALUES (CustomerID, CompanyName, ContactName, ContactTitle, Address, City, Region, PostalCode, Country, Phone, Fax) //

CREATE PROCEDURE usp_UpdateCustomer(IN CustomerID NCHAR(5), IN CompanyName NVARCHAR(40), IN ContactName NVARCHAR(30),
	IN ContactTitle NVARCHAR(30), IN Address NVARCHAR(60), IN City NVARCHAR(15), IN Region NVARCHAR(15),
	IN PostalCode NVARCHAR(10), IN Country NVARCHAR(15), IN Phone NVARCHAR(24), IN Fax NVARCHAR(24))
	UPDATE Customers c SET c.CompanyName = CompanyName, c.ContactName = ContactName, c.ContactTitle = ContactTitle,
		c.Address = Address, c.City = City, c.Region = Region, c.PostalCode = PostalCode, c.Country = Country,
		c.Phone = Phone, c.Fax = Fax
	WHERE c.CustomerID = CustomerID //

CREATE PROCEDURE usp_DeleteCustomer(IN CustomerID NCHAR(5))
	DELETE c FROM Customers c WHERE c.CustomerID = CustomerID //

CREATE PROCEDURE usp_InsertOrder(OUT OrderID INT, IN CustomerID NCHAR(5), IN EmployeeID INT, IN OrderDate DATETIME,
	IN RequiredDate DATETIME, IN ShippedDate DATETIME, IN ShipVia INT, IN Freight DECIMAL(19,4), IN ShipName NVARCHAR(40),
	IN ShipAddress NVARCHAR(60), IN ShipCity NVARCHAR(15), IN ShipRegion NVARCHAR(15), IN ShipPostalCode NVARCHAR(10),
	IN ShipCountry NVARCHAR(15))
BEGIN
	INSERT INTO Orders (CustomerID, EmployeeID, OrderDate, RequiredDate, ShippedDate, ShipVia, Freight,
		ShipName, ShipAddress, ShipCity, ShipRegion, ShipPostalCode, ShipCountry)
	VALUES (CustomerID, EmployeeID, OrderDate, RequiredDate, ShippedDate, ShipVia, Freight,
		ShipName, ShipAddress, ShipCity, ShipRegion, ShipPostalCode, ShipCountry);
	SET OrderID = LAST_INSERT_ID();
END //

CREATE PROCEDURE usp_UpdateOrder(IN OrderID INT, IN CustomerID NCHAR(5), IN EmployeeID INT, IN OrderDate DATETIME,
	IN RequiredDate DATETIME, IN ShippedDate DATETIME, IN ShipVia INT, IN Freight DECIMAL(19,4), IN ShipName NVARCHAR(40),
	IN ShipAddress NVARCHAR(60), IN ShipCity NVARCHAR(15), IN ShipRegion NVARCHAR(15), IN ShipPostalCode NVARCHAR(10),
	IN ShipCountry NVARCHAR(15))
	UPDATE Orders o SET o.CustomerID = CustomerID, o.EmployeeID = EmployeeID, o.OrderDate = OrderDate,
		o.RequiredDate = RequiredDate, o.ShippedDate = ShippedDate, o.ShipVia = ShipVia, o.Freight = Freight,
		o.ShipName = ShipName, o.ShipAddress = ShipAddress, o.ShipCity = ShipCity, o.ShipRegion = ShipRegion,
		o.ShipPostalCode = ShipPostalCode, o.ShipCountry = ShipCountry
	WHERE o.OrderID = OrderID //

CREATE PROCEDURE usp_DeleteOrder(IN OrderID INT)
	DELETE o FROM Orders o WHERE o.OrderID = OrderID //

CREATE PROCEDURE usp_InsertOrder_Detail(IN OrderID INT, IN ProductID INT, IN UnitPrice DECIMAL(19,4), IN Quantity SMALLINT,
	IN Discount FLOAT)
	INSERT INTO `Order Details` (OrderID, ProductID, UnitPrice, Quantity, Discount)
	VALUES (OrderID, ProductID, UnitPrice, Quantity, Discount) //

CREATE PROCEDURE usp_UpdateOrder_Detail(IN OrderID INT, IN ProductID INT, IN UnitPrice DECIMAL(19,4), IN Quantity SMALLINT,
	IN Discount FLOAT)
	UPDATE `Order Details` d SET d.UnitPrice = UnitPrice, d.Quantity = Quantity, d.Discount = Discount
	WHERE d.OrderID = OrderID AND d.ProductID = ProductID //

CREATE PROCEDURE usp_DeleteOrder_DetailByOrderIDandProductID(IN OrderID INT, IN ProductID INT)
	DELETE d FROM `Order Details` d WHERE d.OrderID = OrderID AND d.ProductID = ProductID //

DELIMITER ;

INSERT INTO Customers (CustomerID, CompanyName, ContactName, ContactTitle, Address, City, PostalCode, Country, Phone) VALUES
	('ALFKI', 'Alfreds Futterkiste', 'Maria Anders', 'Sales Representative', 'Obere Str. 57', 'Berlin', '12209', 'Germany', '030-0074321'),
	('BLAUS', 'Blauer See Delikatessen', 'Hanna Moos', 'Sales Representative', 'Forsterstr. 57', 'Mannheim', '68306', 'Germany', '0621-08460'),
	('ANATR', 'Ana Trujillo Emparedados y helados', 'Ana Trujillo', 'Owner', 'Avda. de la Constitucion 2222', 'Mexico D.F.', '05021', 'Mexico', '(5) 555-4729');

INSERT INTO Orders (OrderID, CustomerID, EmployeeID, OrderDate, RequiredDate, ShippedDate, ShipVia, Freight, ShipName, ShipCity, ShipCountry) VALUES
	(10643, 'ALFKI', 6, '1997-08-25', '1997-09-22', '1997-09-02', 1, 29.46, 'Alfreds Futterkiste', 'Berlin', 'Germany'),
	(10692, 'ALFKI', 4, '1997-10-03', '1997-10-31', '1997-10-13', 2, 61.02, 'Alfred''s Futterkiste', 'Berlin', 'Germany'),
	(10501, 'BLAUS', 9, '1997-04-09', '1997-05-07', '1997-04-16', 3, 8.85, 'Blauer See Delikatessen', 'Mannheim', 'Germany'),
	(10308, 'ANATR', 7, '1996-09-18', '1996-10-16', '1996-09-24', 3, 1.61, 'Ana Trujillo Emparedados y helados', 'Mexico D.F.', 'Mexico');

INSERT INTO `Order Details` (OrderID, ProductID, UnitPrice, Quantity, Discount) VALUES
	(10643, 28, 45.60, 15, 0.25),
	(10643, 39, 18.00, 21, 0.25),
	(10692, 63, 43.90, 20, 0),
	(10501, 54, 7.45, 20, 0),
	(10308, 69, 28.80, 1, 0),
	(10308, 70, 12.00, 5, 0);
