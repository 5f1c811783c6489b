-- The sample server of the SQL Server stand-in: one small database in SQL Server's type names,
-- built with sqlite3 into <server folder>/Sample.db.
CREATE TABLE Customers (
    CustomerID int NOT NULL PRIMARY KEY,
    CompanyName nvarchar(40) NOT NULL,
    ContactName nvarchar(30),
    City varchar(15),
    Region char(2),
    Notes ntext,
    RowVer timestamp
);
CREATE TABLE Employees (
    EmployeeID int NOT NULL PRIMARY KEY,
    LastName nvarchar(20) NOT NULL,
    HireDate datetime,
    ReportsTo int REFERENCES Employees (EmployeeID)
);
CREATE TABLE Orders (
    OrderID int NOT NULL PRIMARY KEY,
    CustomerID int REFERENCES Customers (CustomerID),
    EmployeeID int REFERENCES Employees (EmployeeID),
    OrderDate datetime,
    Freight money
);
CREATE TABLE Products (
    ProductID int NOT NULL PRIMARY KEY,
    [Product Name] nvarchar(40) NOT NULL,
    UnitPrice money,
    Discontinued bit NOT NULL
);
CREATE TABLE [Order Details] (
    OrderID int NOT NULL REFERENCES Orders (OrderID),
    ProductID int NOT NULL REFERENCES Products (ProductID),
    Quantity int NOT NULL,
    Discount decimal(4,2),
    PRIMARY KEY (OrderID, ProductID)
);
CREATE TABLE AuditLog (
    LogID bigint IDENTITY(1,1) NOT NULL,
    Message varchar(200),
    Details text
);
CREATE TABLE Notes (
    Title varchar(50),
    Body text
);
CREATE TABLE Shippers (
    [Shipper ID] int NOT NULL PRIMARY KEY,
    CompanyName nvarchar(40) NOT NULL,
    Notes text
);
