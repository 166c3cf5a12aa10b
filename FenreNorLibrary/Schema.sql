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

-- Records: punches (terminals' uploads and manual ones), leave and on-duty records, the yearly leave balance
-- UserId is the employee's code (Employees.EmployeeId); IsManual 1 for punches added by hand.
CREATE TABLE DeviceLogs (
  DeviceLogId INT AUTO_INCREMENT PRIMARY KEY,
  DeviceId INT NOT NULL DEFAULT 0,
  UserId VARCHAR(50) NOT NULL,
  LogDate DATETIME NOT NULL,
  FunctionCode VARCHAR(50) NOT NULL DEFAULT '',
  DownloadDate DATETIME,
  IsManual INT NOT NULL DEFAULT 0,
  AuthenticationMode VARCHAR(50) NOT NULL DEFAULT '',
  KEY (UserId, LogDate)
);

-- EmployeeId is the employee's internal Id (Employees.Id); LeaveValue the part of day ("Full Day", "1/2 Day", ...), TotalLeave the days it counts.
CREATE TABLE EmployeeLeaves (
  EmployeeLeaveId INT AUTO_INCREMENT PRIMARY KEY,
  EmployeeId INT NOT NULL,
  LeaveTypeId INT NOT NULL,
  FromDate DATE NOT NULL,
  ToDate DATE NOT NULL,
  LeaveValue VARCHAR(20) NOT NULL DEFAULT 'Full Day',
  TotalLeave DOUBLE NOT NULL DEFAULT 0,
  Reason VARCHAR(500) NOT NULL DEFAULT '',
  Status VARCHAR(20) NOT NULL DEFAULT 'Applied',
  ApprovedBy VARCHAR(200) NOT NULL DEFAULT '',
  ApprovedDate DATE,
  Remark VARCHAR(500) NOT NULL DEFAULT ''
);

-- An employee's leave of each type in a year: allocated, and taken as RecalculateLeaves counts it.
CREATE TABLE EmployeeLeaveTypes (
  EmployeeId INT NOT NULL,
  Year INT NOT NULL,
  LeaveTypeId INT NOT NULL,
  LeavesAllocated DOUBLE NOT NULL DEFAULT 0,
  LeavesTaken DOUBLE NOT NULL DEFAULT 0,
  PRIMARY KEY (EmployeeId, Year, LeaveTypeId)
);

-- EmployeeId is Employees.Id; Duration in minutes.
CREATE TABLE EmployeeOnDutyRecords (
  EmployeeOnDutyRecordId INT AUTO_INCREMENT PRIMARY KEY,
  EmployeeId INT NOT NULL,
  FromDate DATE NOT NULL,
  ToDate DATE NOT NULL,
  InTime DATETIME NOT NULL,
  OutTime DATETIME NOT NULL,
  Duration INT NOT NULL DEFAULT 0,
  Reason VARCHAR(500) NOT NULL DEFAULT '',
  Status VARCHAR(20) NOT NULL DEFAULT 'Applied',
  ApprovedBy VARCHAR(200) NOT NULL DEFAULT '',
  ApprovedDate DATE,
  Remark VARCHAR(500) NOT NULL DEFAULT ''
);
