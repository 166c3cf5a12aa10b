-- MariaDB schema of the attendance system: the tables and columns the pages and the library read.

CREATE TABLE Roles (
  RoleId INT AUTO_INCREMENT PRIMARY KEY,
  RoleName VARCHAR(100) NOT NULL,
  Description VARCHAR(255),
  Permissions TEXT
);

CREATE TABLE SystemUsers (
  SystemUserId INT AUTO_INCREMENT PRIMARY KEY,
  UserName VARCHAR(100) NOT NULL,
  Password VARCHAR(255),
  FullName VARCHAR(200),
  RoleId INT,
  Phone VARCHAR(50),
  Email VARCHAR(200),
  CompanyAccess TEXT
);

-- Seed: the Admin user (password admin123, stored as SystemUsersManagement.Login compares it).
INSERT INTO Roles (RoleId, RoleName, Description, Permissions) VALUES (1, 'Administrator', 'All rights', 'MainAdmin');
INSERT INTO SystemUsers (UserName, Password, FullName, RoleId, Phone, Email, CompanyAccess)
  VALUES ('Admin', 'yTn2+7FpJw5JGWv48Z6vtQ==', 'Administrator', 1, '', '', '');
