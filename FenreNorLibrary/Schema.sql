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

-- Masters
CREATE TABLE Companies (
  CompanyId INT AUTO_INCREMENT PRIMARY KEY,
  CompanyName VARCHAR(200) NOT NULL,
  Description VARCHAR(500) NOT NULL DEFAULT '',
  Logo LONGBLOB
);

CREATE TABLE CompanyDocuments (
  CompanyDocumentId INT AUTO_INCREMENT PRIMARY KEY,
  CompanyId INT NOT NULL,
  DocumentName VARCHAR(200) NOT NULL,
  DocumentDate DATETIME,
  FileName VARCHAR(255) NOT NULL DEFAULT '',
  DocumentImage LONGBLOB,
  Description VARCHAR(500) NOT NULL DEFAULT '',
  UpdatedBy INT
);

CREATE TABLE Departments (
  DepartmentId INT AUTO_INCREMENT PRIMARY KEY,
  CompanyId INT NOT NULL,
  DepartmentName VARCHAR(200) NOT NULL,
  Grade INT NOT NULL DEFAULT 0,
  Code VARCHAR(100) NOT NULL DEFAULT '',
  Description VARCHAR(500) NOT NULL DEFAULT ''
);

CREATE TABLE Designations (
  DesignationId INT AUTO_INCREMENT PRIMARY KEY,
  Designation VARCHAR(200) NOT NULL,
  Grade INT NOT NULL DEFAULT 0,
  Description VARCHAR(500) NOT NULL DEFAULT ''
);

CREATE TABLE EmploymentTypes (
  EmploymentTypeId INT AUTO_INCREMENT PRIMARY KEY,
  EmploymentType VARCHAR(200) NOT NULL,
  Description VARCHAR(500) NOT NULL DEFAULT ''
);

CREATE TABLE HolidayGroups (
  HolidayGroupId INT AUTO_INCREMENT PRIMARY KEY,
  HolidayGroupName VARCHAR(200) NOT NULL,
  Description VARCHAR(500) NOT NULL DEFAULT ''
);

CREATE TABLE Holidays (
  HolidayId INT AUTO_INCREMENT PRIMARY KEY,
  Holiday VARCHAR(200) NOT NULL,
  HolidayDate DATE NOT NULL,
  HolidayGroupId INT NOT NULL
);

CREATE TABLE LeaveTypes (
  LeaveTypeId INT AUTO_INCREMENT PRIMARY KEY,
  LeaveType VARCHAR(200) NOT NULL,
  LeaveTypeCode VARCHAR(50) NOT NULL,
  Description VARCHAR(500) NOT NULL DEFAULT '',
  CarryForwardLimit INT NOT NULL DEFAULT 0,
  YearlyLimit INT NOT NULL DEFAULT 0,
  IsPaidLeave INT NOT NULL DEFAULT 0
);

CREATE TABLE Shifts (
  ShiftId INT AUTO_INCREMENT PRIMARY KEY,
  Shift VARCHAR(200) NOT NULL,
  ShiftCode VARCHAR(50) NOT NULL,
  IsNightShift INT NOT NULL DEFAULT 0,
  IsFlexShift INT NOT NULL DEFAULT 0,
  BeginTime DATETIME NOT NULL,
  EndTime DATETIME NOT NULL,
  IsBreak1 INT NOT NULL DEFAULT 0,
  Break1BeginTime DATETIME,
  Break1EndTime DATETIME,
  IsBreak2 INT NOT NULL DEFAULT 0,
  Break2BeginTime DATETIME,
  Break2EndTime DATETIME
);

CREATE TABLE ShiftRosters (
  ShiftRosterId INT AUTO_INCREMENT PRIMARY KEY,
  ShiftRosterName VARCHAR(200) NOT NULL,
  Description VARCHAR(500) NOT NULL DEFAULT ''
);

CREATE TABLE AttendanceRules (
  AttendanceRuleId INT AUTO_INCREMENT PRIMARY KEY,
  AttendanceRule VARCHAR(200) NOT NULL,
  LateComingGraceTime INT NOT NULL DEFAULT 0,
  EarlyGoingGraceTime INT NOT NULL DEFAULT 0,
  AttendanceFormula VARCHAR(100) NOT NULL DEFAULT '',
  WeeklyOff1 VARCHAR(100) NOT NULL DEFAULT '',
  WeeklyOff2 VARCHAR(100) NOT NULL DEFAULT '',
  WeeklyHalfDay VARCHAR(100) NOT NULL DEFAULT '',
  FullDayDuration INT NOT NULL DEFAULT 0,
  HalfDayDuration INT NOT NULL DEFAULT 0,
  DeductBreakHrs INT NOT NULL DEFAULT 0
);

-- One row: the default shift and attendance rule.
CREATE TABLE MasterSettings (
  ShiftName VARCHAR(200) NOT NULL,
  ShiftCode VARCHAR(50) NOT NULL,
  IsNightShift INT NOT NULL DEFAULT 0,
  IsFlexShift INT NOT NULL DEFAULT 0,
  BeginTime DATETIME NOT NULL,
  EndTime DATETIME NOT NULL,
  IsBreak1 INT NOT NULL DEFAULT 0,
  Break1BeginTime DATETIME,
  Break1EndTime DATETIME,
  IsBreak2 INT NOT NULL DEFAULT 0,
  Break2BeginTime DATETIME,
  Break2EndTime DATETIME,
  LateComingGraceTime INT NOT NULL DEFAULT 0,
  EarlyGoingGraceTime INT NOT NULL DEFAULT 0,
  AttendanceFormula VARCHAR(100) NOT NULL DEFAULT '',
  WeeklyOff1 VARCHAR(100) NOT NULL DEFAULT '',
  WeeklyOff2 VARCHAR(100) NOT NULL DEFAULT '',
  WeeklyHalfDay VARCHAR(100) NOT NULL DEFAULT '',
  FullDayDuration INT NOT NULL DEFAULT 0,
  HalfDayDuration INT NOT NULL DEFAULT 0,
  DeductBreakHrs INT NOT NULL DEFAULT 0
);

-- Attendance of FreezeMonth/FreezeYear is frozen up to FreezeDay.
CREATE TABLE FreezeMonths (
  FreezeMonthId INT AUTO_INCREMENT PRIMARY KEY,
  FreezeDay INT NOT NULL,
  FreezeMonth INT NOT NULL,
  FreezeYear INT NOT NULL
);

-- Seed: the default holiday group (AddEditHolidayGroup keeps it) and the master settings row.
INSERT INTO HolidayGroups (HolidayGroupId, HolidayGroupName, Description) VALUES (1, 'General Holidays', 'Default group');
INSERT INTO MasterSettings (ShiftName, ShiftCode, BeginTime, EndTime, AttendanceFormula, FullDayDuration, HalfDayDuration)
  VALUES ('General', 'GS', '2000-01-01 09:00:00', '2000-01-01 18:00:00', 'First and Last Punch', 240, 480);

-- Employees
CREATE TABLE Employees (
  Id INT AUTO_INCREMENT PRIMARY KEY,
  EmployeeId VARCHAR(50) NOT NULL UNIQUE,
  EmployeeName VARCHAR(200),
  EmployeeSex CHAR(1),
  BloodGroup VARCHAR(20),
  CompanyId INT DEFAULT 0,
  DepartmentId INT DEFAULT 0,
  DesignationId INT DEFAULT 0,
  EmploymentTypeId INT DEFAULT 0,
  EmployeeStatus VARCHAR(20),
  ShiftId INT DEFAULT 0,
  HolidayGroupId INT DEFAULT 0,
  OptionalHolidayGroupId1 INT DEFAULT 0,
  OptionalHolidayGroupId2 INT DEFAULT 0,
  AttendanceRuleId INT DEFAULT 0,
  ShiftRosterId INT DEFAULT 0,
  DOJ DATE DEFAULT '1900-01-01',
  DOC DATE DEFAULT '1900-01-01',
  DOR DATE DEFAULT '3000-01-01',
  DOB DATE DEFAULT '1900-01-01',
  EMail VARCHAR(200),
  FacilityCode VARCHAR(20),
  CardNumber VARCHAR(50),
  Password VARCHAR(50),
  AuthenticationMode VARCHAR(50),
  RecordStatus INT DEFAULT 1,
  EmployeeImage LONGBLOB,
  Fingerprint LONGBLOB,
  NumberOfFingerprint INT DEFAULT 0,
  Face LONGBLOB,
  FaceCount INT DEFAULT 0,
  ESSLogin VARCHAR(100),
  ESSPassword VARCHAR(100),
  ESSRole VARCHAR(50),
  ContactNumber VARCHAR(50),
  AlternateContactNumber VARCHAR(50),
  PersonalEMail VARCHAR(200),
  SpouseName VARCHAR(200),
  FatherName VARCHAR(200),
  MotherName VARCHAR(200),
  NumberOfMaleChildren INT DEFAULT 0,
  NumberOfFemaleChildren INT DEFAULT 0,
  PresentAddress TEXT,
  PermanentAddress TEXT,
  EmergencyContact VARCHAR(200),
  ModeOfTransport VARCHAR(100),
  HealthInsurance VARCHAR(200),
  PassportDetails VARCHAR(200),
  FoodPreference VARCHAR(100),
  NationalID VARCHAR(100),
  IncomeTax VARCHAR(100),
  BankAccount VARCHAR(200),
  DrivingLicense VARCHAR(100),
  Hobbies VARCHAR(255)
);

CREATE TABLE EmployeeDocuments (
  EmployeeDocumentId INT AUTO_INCREMENT PRIMARY KEY,
  EmployeeId INT NOT NULL,
  DocumentName VARCHAR(200),
  FileName VARCHAR(255),
  DocumentDate DATE,
  DocumentImage LONGBLOB,
  Description VARCHAR(255)
);

CREATE TABLE EmployeePayslips (
  EmployeePayslipId INT AUTO_INCREMENT PRIMARY KEY,
  EmployeeId INT NOT NULL,
  DocumentName VARCHAR(200),
  FileName VARCHAR(255),
  DocumentDate DATE,
  DocumentImage LONGBLOB,
  Description VARCHAR(255)
);

CREATE TABLE EmployeeAuditLogs (
  AuditLogId INT AUTO_INCREMENT PRIMARY KEY,
  EmployeeId INT NOT NULL,
  LogDate DATETIME,
  SystemUserId INT,
  Action VARCHAR(255)
);

CREATE TABLE DepartmentHeads (
  DepartmentId INT NOT NULL,
  EmployeeId INT NOT NULL,
  PRIMARY KEY (DepartmentId, EmployeeId)
);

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

-- devices
-- Terminals; the three timestamps tell a terminal on each ping what the site already holds.
CREATE TABLE Devices (
  DeviceId INT AUTO_INCREMENT PRIMARY KEY,
  DeviceName VARCHAR(100) NOT NULL,
  IPAddress VARCHAR(50) NOT NULL DEFAULT '',
  SerialNumber VARCHAR(50) NOT NULL DEFAULT '',
  CommPassword VARCHAR(50) NOT NULL DEFAULT '',
  Location VARCHAR(100) NOT NULL DEFAULT '',
  Direction VARCHAR(20) NOT NULL DEFAULT '',
  PingDelay INT NOT NULL DEFAULT 10,
  TransactionTimestamp DATETIME(3) NOT NULL DEFAULT '1900-01-01',
  UserTimestamp DATETIME(3) NOT NULL DEFAULT '1900-01-01',
  DeleteTimestamp DATETIME(3) NOT NULL DEFAULT '1900-01-01',
  IsAttendance INT NOT NULL DEFAULT 1,
  TimeZoneDiffMins INT NOT NULL DEFAULT 0,
  LastPingTime DATETIME
);

-- The users a terminal reported holding.
CREATE TABLE DeviceUsers (
  DeviceId INT NOT NULL,
  UserId VARCHAR(50) NOT NULL,
  UserName VARCHAR(200) NOT NULL DEFAULT '',
  Card VARCHAR(50) NOT NULL DEFAULT '',
  FpCount INT NOT NULL DEFAULT 0,
  FaceCount INT NOT NULL DEFAULT 0,
  AuthMode VARCHAR(50) NOT NULL DEFAULT '',
  UpdatedDate DATETIME,
  PRIMARY KEY (DeviceId, UserId)
);

-- Queued commands for terminals; OpValue holds ";"-separated Base64 fields.
CREATE TABLE DeviceOperations (
  OpId INT AUTO_INCREMENT PRIMARY KEY,
  DeviceId INT NOT NULL,
  OpName VARCHAR(50) NOT NULL,
  OpValue TEXT,
  OpStatus VARCHAR(200) NOT NULL DEFAULT 'Pending',
  CreatedDate DATETIME NOT NULL,
  UpdatedDate DATETIME
);

-- Backed-up punches (BackupRestoreLogs).
CREATE TABLE BackupLogs (
  BackupLogId INT AUTO_INCREMENT PRIMARY KEY,
  DeviceId INT NOT NULL DEFAULT 0,
  UserId VARCHAR(50) NOT NULL,
  LogDate DATETIME NOT NULL,
  FunctionCode VARCHAR(50) NOT NULL DEFAULT '',
  DownloadDate DATETIME,
  IsManual INT NOT NULL DEFAULT 0,
  IsAttendance INT NOT NULL DEFAULT 1,
  AuthenticationMode VARCHAR(50) NOT NULL DEFAULT '',
  Direction VARCHAR(20) NOT NULL DEFAULT ''
);
