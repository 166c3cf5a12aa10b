''' <summary>One employee's official and personal details, as the pages hand them to EmployeeManagement (dates as "yyyy-MM-dd").</summary>
Public Class Employee
    ''' <summary>
    ''' These are fields, not properties, and ImportEmployee reads them by name through GetField, so
    ''' a rename must match its column list; there a 0 counts as left empty.
    ''' </summary>
    Public Id, DepartmentId, DesignationId, EmploymentTypeId, ShiftId, AttendanceRuleId, ShiftRosterId, HolidayGroupId1, HolidayGroupId2,
        RecordStatus, NumberOfFingerprint, FaceCount, NumberOfMaleChildren, NumberOfFemaleChildren As Integer
    ''' <summary>
    ''' The date fields are text that ImportEmployee passes to CDate.
    ''' </summary>
    Public EmployeeId, EmployeeName, EmployeeSex, BloodGroup, EmployeeStatus, DOJ, DOC, DOR, DOB, EMail, FacilityCode, CardNumber, Password,
        AuthenticationMode, ESSLogin, ESSPassword, ESSRole As String
    Public ContactNumber, AlternateContactNumber, PersonalEMail, SpouseName, FatherName, MotherName, PresentAddress, PermanentAddress,
        EmergencyContact, ModeOfTransport, HealthInsurance, PassportDetails, FoodPreference, NationalID, IncomeTax, BankAccount, DrivingLicense, Hobbies As String
    Public EmployeeImage, Fingerprint, Face As Byte()
End Class
