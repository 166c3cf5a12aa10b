''' <summary>The typed DataSet GenerateReport fills for its reports: one table per row class below, one column per property of the row.</summary>
Public Class ReportDataSet
    Inherits DataSet

    ''' <summary>
    ''' Auto-property initializers run before the rest of Sub New, so all six tables already exist
    ''' when the constructor adds them to Tables. Each table is named after its row class, so the
    ''' six names differ and the DataSet accepts them.
    ''' </summary>
    Public ReadOnly Property DailyAttendance As New ReportTable(Of DailyAttendanceRow)
    Public ReadOnly Property Days As New ReportTable(Of DaysRow)
    Public ReadOnly Property MonthlyStatusTable As New ReportTable(Of MonthlyStatusTableRow)
    Public ReadOnly Property YearlySummary As New ReportTable(Of YearlySummaryRow)
    Public ReadOnly Property PunchLogs As New ReportTable(Of PunchLogsRow)
    Public ReadOnly Property Records As New ReportTable(Of RecordsRow)

    Public Sub New()
        DataSetName = "ReportDataSet"
        ' Tables keeps the order of this array. A table can belong to only one DataSet, and these
        ' tables are created per instance, so each ReportDataSet owns its own set.
        Tables.AddRange(New DataTable() {DailyAttendance, Days, MonthlyStatusTable, YearlySummary, PunchLogs, Records})
    End Sub

    ''' <summary>A table named after its row class (DailyAttendanceRow: DailyAttendance); the row's properties go into its columns when the row is added.</summary>
    Public Class ReportTable(Of TRow As DataRow)
        Inherits DataTable
        ''' <summary>
        ''' DeclaredOnly keeps DataRow's own public members (Item, ItemArray, RowState, Table and so
        ''' on) out of the columns. The constructor and OnRowChanged both read this same array, so
        ''' column positions and ItemArray positions always line up.
        ''' </summary>
        Private ReadOnly Fields As PropertyInfo() = GetType(TRow).GetProperties(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)

        Public Sub New()
            ' Drops the last three characters of the row class name. For example,
            ' DailyAttendanceRow (18 characters) becomes DailyAttendance (15), and
            ' MonthlyStatusTableRow becomes MonthlyStatusTable. The suffix is not checked, so a
            ' row class needs a name of at least three characters, and its last three are cut
            ' whatever they are.
            MyBase.New(GetType(TRow).Name.Substring(0, GetType(TRow).Name.Length - 3))
            For Each p As PropertyInfo In Fields
                ' DataColumn cannot hold a Nullable type, so a Date? property gets a Date column.
                ' Missing values are then stored as DBNull.
                Columns.Add(p.Name, If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType))
            Next
        End Sub

        ''' <summary>
        ''' Hides DataTable.NewRow so callers get the typed row. The DataRow from the base call is
        ''' converted to TRow, and that conversion succeeds because NewRowFromBuilder below always
        ''' builds a TRow.
        ''' </summary>
        Public Shadows Function NewRow() As TRow
            Return MyBase.NewRow()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Reflection with NonPublic is needed because the row constructors are Friend. TRow
            ' must declare a non-public instance constructor that takes a single DataRowBuilder,
            ' or row creation fails at run time.
            Return Activator.CreateInstance(GetType(TRow), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Object() {builder}, Nothing)
        End Function

        ''' <summary>
        ''' Tells DataTable which type to use for the typed row arrays it creates, so they match the
        ''' rows NewRowFromBuilder produces.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(TRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' The row properties are plain auto-properties, not views over the columns, so they
            ' reach the columns only at this point, when the row is added. Values set after
            ' Rows.Add stay in the properties only, and later column edits are not reflected back.
            ' Nothing becomes DBNull, while value-type properties that were never set write their
            ' defaults, for example 0. Assigning ItemArray raises a nested RowChanged with Action
            ' Change, so this branch does not run again.
            If e.Action = DataRowAction.Add Then e.Row.ItemArray = Fields.Select(Function(p) If(p.GetValue(e.Row), DBNull.Value)).ToArray()
            ' The base call comes after the copy, so RowChanged subscribers see the Add event with
            ' the column values already filled.
            MyBase.OnRowChanged(e)
        End Sub
    End Class

    ''' <summary>
    ''' Becomes the DailyAttendance table, with one column per property below, named and typed like
    ''' the property.
    ''' </summary>
    Public Class DailyAttendanceRow
        Inherits DataRow
        ''' <summary>
        ''' Friend, so rows come from ReportTable.NewRow, which reaches this constructor through
        ''' NewRowFromBuilder.
        ''' </summary>
        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        Public Property EmployeeId As String
        Public Property EmployeeName As String
        Public Property DepartmentGrade As String
        Public Property AttendanceDate As String
        Public Property Departmentname As String
        Public Property Designation As String
        Public Property DesignationGrade As String
        Public Property EmploymentType As String
        Public Property Duration As String
        ''' <summary>
        ''' An Integer column, unlike the String Duration. When the property is never set, the row
        ''' stores 0, not DBNull.
        ''' </summary>
        Public Property DurationInt As Integer
        Public Property Shift As String
        Public Property InTime As String
        Public Property OutTime As String
        Public Property Status As String
        Public Property InDevice As String
        Public Property OutDevice As String
        Public Property PunchRecords As String
        ''' <summary>
        ''' The Double and Integer columns here always get a number on Add, because their properties
        ''' cannot hold Nothing.
        ''' </summary>
        Public Property Present As Double
        Public Property Absent As Double
        Public Property WeeklyOff As Double
        Public Property WeeklyOffPresent As Double
        Public Property Holiday As Double
        Public Property LateComing As Integer
        Public Property EarlyGoing As Integer
        Public Property BreakHrs As String
        Public Property OverStay As String
    End Class

    ''' <summary>
    ''' Becomes the Days table: 31 String columns, Day1 through Day31, in a single row class.
    ''' </summary>
    Public Class DaysRow
        Inherits DataRow
        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        ''' <summary>
        ''' Several properties per line joined with ":" still count as separate declared properties,
        ''' each becoming its own column.
        ''' </summary>
        Public Property Day1 As String : Public Property Day2 As String : Public Property Day3 As String : Public Property Day4 As String : Public Property Day5 As String : Public Property Day6 As String : Public Property Day7 As String : Public Property Day8 As String
        Public Property Day9 As String : Public Property Day10 As String : Public Property Day11 As String : Public Property Day12 As String : Public Property Day13 As String : Public Property Day14 As String : Public Property Day15 As String : Public Property Day16 As String
        Public Property Day17 As String : Public Property Day18 As String : Public Property Day19 As String : Public Property Day20 As String : Public Property Day21 As String : Public Property Day22 As String : Public Property Day23 As String : Public Property Day24 As String
        Public Property Day25 As String : Public Property Day26 As String : Public Property Day27 As String : Public Property Day28 As String : Public Property Day29 As String : Public Property Day30 As String : Public Property Day31 As String
    End Class

    ''' <summary>
    ''' Becomes the MonthlyStatusTable table. Each day number from 1 to 31 has six String columns
    ''' (Status, In, Out, Duration, OverStay and Shift), which makes 186 per-day columns before the
    ''' totals.
    ''' </summary>
    Public Class MonthlyStatusTableRow
        Inherits DataRow
        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        Public Property EmployeeId As String
        Public Property EmployeeName As String
        Public Property DepartmentGrade As String
        Public Property Departmentname As String
        Public Property AttendanceMonth As String
        Public Property Status1 As String : Public Property In1 As String : Public Property Out1 As String : Public Property Duration1 As String : Public Property OverStay1 As String : Public Property Shift1 As String
        Public Property Status2 As String : Public Property In2 As String : Public Property Out2 As String : Public Property Duration2 As String : Public Property OverStay2 As String : Public Property Shift2 As String
        Public Property Status3 As String : Public Property In3 As String : Public Property Out3 As String : Public Property Duration3 As String : Public Property OverStay3 As String : Public Property Shift3 As String
        Public Property Status4 As String : Public Property In4 As String : Public Property Out4 As String : Public Property Duration4 As String : Public Property OverStay4 As String : Public Property Shift4 As String
        Public Property Status5 As String : Public Property In5 As String : Public Property Out5 As String : Public Property Duration5 As String : Public Property OverStay5 As String : Public Property Shift5 As String
        Public Property Status6 As String : Public Property In6 As String : Public Property Out6 As String : Public Property Duration6 As String : Public Property OverStay6 As String : Public Property Shift6 As String
        Public Property Status7 As String : Public Property In7 As String : Public Property Out7 As String : Public Property Duration7 As String : Public Property OverStay7 As String : Public Property Shift7 As String
        Public Property Status8 As String : Public Property In8 As String : Public Property Out8 As String : Public Property Duration8 As String : Public Property OverStay8 As String : Public Property Shift8 As String
        Public Property Status9 As String : Public Property In9 As String : Public Property Out9 As String : Public Property Duration9 As String : Public Property OverStay9 As String : Public Property Shift9 As String
        Public Property Status10 As String : Public Property In10 As String : Public Property Out10 As String : Public Property Duration10 As String : Public Property OverStay10 As String : Public Property Shift10 As String
        Public Property Status11 As String : Public Property In11 As String : Public Property Out11 As String : Public Property Duration11 As String : Public Property OverStay11 As String : Public Property Shift11 As String
        Public Property Status12 As String : Public Property In12 As String : Public Property Out12 As String : Public Property Duration12 As String : Public Property OverStay12 As String : Public Property Shift12 As String
        Public Property Status13 As String : Public Property In13 As String : Public Property Out13 As String : Public Property Duration13 As String : Public Property OverStay13 As String : Public Property Shift13 As String
        Public Property Status14 As String : Public Property In14 As String : Public Property Out14 As String : Public Property Duration14 As String : Public Property OverStay14 As String : Public Property Shift14 As String
        Public Property Status15 As String : Public Property In15 As String : Public Property Out15 As String : Public Property Duration15 As String : Public Property OverStay15 As String : Public Property Shift15 As String
        Public Property Status16 As String : Public Property In16 As String : Public Property Out16 As String : Public Property Duration16 As String : Public Property OverStay16 As String : Public Property Shift16 As String
        Public Property Status17 As String : Public Property In17 As String : Public Property Out17 As String : Public Property Duration17 As String : Public Property OverStay17 As String : Public Property Shift17 As String
        Public Property Status18 As String : Public Property In18 As String : Public Property Out18 As String : Public Property Duration18 As String : Public Property OverStay18 As String : Public Property Shift18 As String
        Public Property Status19 As String : Public Property In19 As String : Public Property Out19 As String : Public Property Duration19 As String : Public Property OverStay19 As String : Public Property Shift19 As String
        Public Property Status20 As String : Public Property In20 As String : Public Property Out20 As String : Public Property Duration20 As String : Public Property OverStay20 As String : Public Property Shift20 As String
        Public Property Status21 As String : Public Property In21 As String : Public Property Out21 As String : Public Property Duration21 As String : Public Property OverStay21 As String : Public Property Shift21 As String
        Public Property Status22 As String : Public Property In22 As String : Public Property Out22 As String : Public Property Duration22 As String : Public Property OverStay22 As String : Public Property Shift22 As String
        Public Property Status23 As String : Public Property In23 As String : Public Property Out23 As String : Public Property Duration23 As String : Public Property OverStay23 As String : Public Property Shift23 As String
        Public Property Status24 As String : Public Property In24 As String : Public Property Out24 As String : Public Property Duration24 As String : Public Property OverStay24 As String : Public Property Shift24 As String
        Public Property Status25 As String : Public Property In25 As String : Public Property Out25 As String : Public Property Duration25 As String : Public Property OverStay25 As String : Public Property Shift25 As String
        Public Property Status26 As String : Public Property In26 As String : Public Property Out26 As String : Public Property Duration26 As String : Public Property OverStay26 As String : Public Property Shift26 As String
        Public Property Status27 As String : Public Property In27 As String : Public Property Out27 As String : Public Property Duration27 As String : Public Property OverStay27 As String : Public Property Shift27 As String
        Public Property Status28 As String : Public Property In28 As String : Public Property Out28 As String : Public Property Duration28 As String : Public Property OverStay28 As String : Public Property Shift28 As String
        Public Property Status29 As String : Public Property In29 As String : Public Property Out29 As String : Public Property Duration29 As String : Public Property OverStay29 As String : Public Property Shift29 As String
        Public Property Status30 As String : Public Property In30 As String : Public Property Out30 As String : Public Property Duration30 As String : Public Property OverStay30 As String : Public Property Shift30 As String
        Public Property Status31 As String : Public Property In31 As String : Public Property Out31 As String : Public Property Duration31 As String : Public Property OverStay31 As String : Public Property Shift31 As String
        ''' <summary>
        ''' The columns from here on follow the 31 day groups and hold values for the whole row.
        ''' </summary>
        Public Property ShiftCode As String
        ''' <summary>
        ''' Double and Integer totals, so unset values are stored as 0, not DBNull.
        ''' </summary>
        Public Property A As Double
        Public Property P As Double
        Public Property WOP As Double
        Public Property Leave As Double
        Public Property WO As Integer
        Public Property H As Integer
        Public Property Late As Integer
        Public Property Early As Integer
        Public Property TotalDuration As String
        Public Property TotalBreakHrs As String
    End Class

    ''' <summary>
    ''' Becomes the YearlySummary table. Year is an Integer column, and the counts are Double
    ''' columns.
    ''' </summary>
    Public Class YearlySummaryRow
        Inherits DataRow
        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        Public Property EmployeeId As String
        Public Property EmployeeName As String
        Public Property Department As String
        Public Property Designation As String
        Public Property EmployeementType As String
        Public Property Year As Integer
        Public Property PresentCount As Double
        Public Property AbsentCount As Double
        Public Property LateComingCount As Double
        Public Property EarlyGoingCount As Double
        Public Property WOCount As Double
        Public Property WOPCount As Double
        Public Property HolidaysCount As Double
        Public Property HPCount As Double
        Public Property LeaveDetails As String
    End Class

    ''' <summary>
    ''' Becomes the PunchLogs table.
    ''' </summary>
    Public Class PunchLogsRow
        Inherits DataRow
        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        Public Property EmployeeId As String
        Public Property EmployeeName As String
        Public Property Department As String
        Public Property DeviceName As String
        ''' <summary>
        ''' Non-nullable Date, so an unset DownloadDate or LogDate is stored as the default Date
        ''' value, not DBNull.
        ''' </summary>
        Public Property DownloadDate As Date
        Public Property LogDate As Date
        Public Property FunctionCode As String
        Public Property ManualEntry As String
    End Class

    ''' <summary>
    ''' Becomes the Records table. Its Date? properties get Date columns through the Nullable
    ''' unwrapping in the ReportTable constructor.
    ''' </summary>
    Public Class RecordsRow
        Inherits DataRow
        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        Public Property EmployeeId As String
        Public Property EmployeeName As String
        Public Property Department As String
        Public Property DepartmentGrade As String
        ''' <summary>
        ''' When Nothing, the value is stored as DBNull on Add.
        ''' </summary>
        Public Property Fromdate As Date?
        Public Property ToDate As Date?
        Public Property InTime As Date?
        Public Property OutTime As Date?
        Public Property RecordType As String
        Public Property Reason As String
        Public Property Remark As String
        Public Property Status As String
        Public Property ApprovedBy As String
        Public Property ApprovedDate As Date?
    End Class
End Class
