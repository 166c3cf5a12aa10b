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

-- Attendance
-- The shift schedule: the employee's (internal Id) shift for a day, in place of the employee's default shift.
CREATE TABLE EmployeeShifts (
  EmployeeId INT NOT NULL,
  AttendanceDate DATE NOT NULL,
  ShiftId INT NOT NULL,
  PRIMARY KEY (EmployeeId, AttendanceDate)
);

-- The calculated days: durations in minutes, day shares (Present, Absent, WeeklyOff, Holiday, LeaveDuration) as fractions of a day.
CREATE TABLE Attendance (
  EmployeeId INT NOT NULL,
  AttendanceDate DATE NOT NULL,
  ShiftId INT DEFAULT 0,
  ShiftCode VARCHAR(50),
  InTime DATETIME NULL,
  OutTime DATETIME NULL,
  InDevice VARCHAR(100),
  OutDevice VARCHAR(100),
  PunchRecords TEXT,
  LateComing INT DEFAULT 0,
  EarlyGoing INT DEFAULT 0,
  WorkDuration INT DEFAULT 0,
  OverStay INT DEFAULT 0,
  BreakHrs INT DEFAULT 0,
  Present DECIMAL(4,2) DEFAULT 0,
  Absent DECIMAL(4,2) DEFAULT 0,
  WeeklyOff DECIMAL(4,2) DEFAULT 0,
  WeeklyOffPresent DECIMAL(4,2) DEFAULT 0,
  Holiday DECIMAL(4,2) DEFAULT 0,
  LeaveDuration DECIMAL(4,2) DEFAULT 0,
  LeaveDetails VARCHAR(255) DEFAULT '',
  OnDuty INT DEFAULT 0,
  Status VARCHAR(100),
  ShortStatus VARCHAR(30),
  PRIMARY KEY (EmployeeId, AttendanceDate)
);
