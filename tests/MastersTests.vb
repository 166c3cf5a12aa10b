Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>The master pages, reached from the main menu: add, list, edit and delete, and the rules they check.</summary>
Public Class MastersTests

    ''' <summary>The posted name of the field or button whose id is id.</summary>
    Private Shared Function N(ByVal w As Web, ByVal id As String) As String
        Dim m = Regex.Match(w.Html, "name=""((?:[^""]*\$)?" & id & ")""")
        Return If(m.Success, m.Groups(1).Value, id)
    End Function

    ''' <summary>Clicks a button with the fields given by id and value.</summary>
    Private Shared Sub Click(ByVal w As Web, ByVal button As String, ByVal ParamArray pairs() As String)
        Dim p As New List(Of String)
        For i = 0 To pairs.Length - 1 Step 2
            p.Add(N(w, pairs(i))) : p.Add(pairs(i + 1))
        Next
        Dim b = N(w, button)
        p.Add(b) : p.Add(Regex.Match(w.Html, "name=""" & Regex.Escape(b) & """[^>]*value=""([^""]*)""").Groups(1).Value)
        w.Post(p.ToArray())
    End Sub

    ''' <summary>Chooses a Main menu item and opens the page it puts in the frame.</summary>
    Private Shared Function Open(ByVal menu As String, Optional ByVal w As Web = Nothing) As Web
        w = If(w, Web.Admin())
        w.Get("Main.aspx")
        w.Post("osm", menu)
        w.Get(WebUtility.HtmlDecode(Regex.Match(w.Html, "<iframe[^>]*src=""([^""]*)""").Groups(1).Value))
        Return w
    End Function

    ''' <summary>Follows the link called text in the grid row that shows cell.</summary>
    Private Shared Sub Follow(ByVal w As Web, ByVal cell As String, ByVal text As String)
        Dim row = Regex.Matches(w.Html, "<tr>.*?</tr>", RegexOptions.Singleline).Cast(Of Match)().First(Function(m) m.Value.Contains(">" & cell & "<")).Value
        w.Get(WebUtility.HtmlDecode(Regex.Match(row, "href='([^']*)'>" & text & "<").Groups(1).Value))
    End Sub

    Private Shared Function NewName() As String
        Return "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>Adds a record from its list (reached from the menu) by the Add button, finds it, renames it by Edit and deletes it by Delete.</summary>
    Private Shared Function AddEditDelete(ByVal menu As String, ByVal box As String, ByVal ParamArray more() As String) As Web
        Dim name = NewName(), w = Open(menu)
        Click(w, "btnAdd")
        Click(w, "btnOK", {box, name}.Concat(more).ToArray())
        Assert.Contains("added successfully", w.Html)
        Click(w, "btnBack")
        Follow(w, name, "Edit")
        Click(w, "btnOK", box, name & "x")
        Assert.Contains("saved successfully", w.Html)
        Click(w, "btnBack")
        Follow(w, name & "x", "Delete")
        Click(w, "btnOK")
        Assert.Contains("deleted successfully", w.Html)
        Click(w, "btnBack")
        Assert.DoesNotContain(name, w.Html)
        Return w
    End Function

    <Fact>
    Public Sub DesignationsEmploymentTypesHolidayGroupsShiftRosters()
        AddEditDelete("Designations", "txtDesignation", "txtGrade", "3")
        AddEditDelete("EmploymentTypes", "txtEmploymentType")
        AddEditDelete("HolidayGroups", "txtHolidayGroupName")
        AddEditDelete("ShiftRosters", "txtShiftRosterName")
    End Sub

End Class
