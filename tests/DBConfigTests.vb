''' <summary>DBSettings1 as a user drives it, on a thread of its own; message boxes are read and closed as they show.</summary>
Public Class DBConfigTests

    ''' <summary>
    ''' The db.dat beside the test assembly, the same path AttendanceTests copies the site's file
    ''' to; the tests here delete and rewrite it.
    ''' </summary>
    Private Shared ReadOnly DatFile As String = AppDomain.CurrentDomain.BaseDirectory + "/db.dat"

    ''' <summary>
    ''' Runs work on a new STA thread, as Windows Forms needs, with a freshly shown form; DoEvents
    ''' lets the messages queued by Show run before work starts.
    ''' </summary>
    Private Shared Sub OnUiThread(ByVal work As Action(Of DBSettings1))
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    Using form As New DBSettings1()
                                        form.Show()
                                        Application.DoEvents()
                                        work(form)
                                    End Using
                                Catch ex As Exception
                                    failure = ex
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        ' An exception on the form's thread would not fail the test by itself, so it is kept and
        ' rethrown here after Join, with the original as InnerException.
        If failure IsNot Nothing Then Throw New Exception("On the form's thread", failure)
    End Sub

    ''' <summary>Clicks the button and returns the text of the message box it shows, closing the box.</summary>
    Private Shared Function MessageAfterClick(ByVal button As Button) As String
        Dim text As String = Nothing
        ' A Windows Forms timer ticks on this thread only while messages are pumped, here inside
        ' the box's loop while PerformClick waits; the click must show the box modally, as the
        ' timer is disposed once PerformClick returns.
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   ' Application.OpenForms lists only Form objects, so the box
                                   ' must be a Form; the first open form other than the settings
                                   ' form is taken as the box.
                                   For Each f As Form In Application.OpenForms
                                       If TypeOf f Is DBSettings1 Then Continue For
                                       ' The text comes by reflection: the last instance field of
                                       ' the box's type holding a string that contains "Status",
                                       ' or Nothing if none does.
                                       For Each fi As FieldInfo In f.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                                           Dim v As Object = fi.GetValue(f)
                                           If TypeOf v Is String AndAlso CStr(v).Contains("Status") Then text = CStr(v)
                                       Next
                                       ' Stopping before Close keeps a later tick from closing
                                       ' another form; Exit For leaves the loop before OpenForms
                                       ' can change under it.
                                       timer.Stop()
                                       f.Close()
                                       Exit For
                                   Next
                               End Sub
        timer.Start()
        ' Returns after the box is closed, so text is set by then, or stays Nothing if no box
        ' appeared.
        button.PerformClick()
        timer.Dispose()
        Return text
    End Function

    Private Shared Sub FillMySql(ByVal form As DBSettings1, ByVal password As String)
        form.cmbDatabaseType.Text = "MY SQL"
        form.txtDatabaseSource.Text = "127.0.0.1"
        form.txtUsername.Text = "attendance"
        form.txtPassword.Text = password
        form.txtDatabase.Text = "attendance"
    End Sub

    <Fact>
    Public Sub OpenShowsTheSavedSettingsOrTheDefaults()
        File.Delete(DatFile)
        OnUiThread(Sub(form)
                       Assert.Equal("", form.cmbDatabaseType.Text)
                       Assert.False(form.chkAuthentication.Checked)
                   End Sub)
        ' Seven lines in the order the form reads them: type, source, "yes" for the authentication
        ' box, user, password encrypted by Encryption64, database and an empty line; the space in
        ' the password checks it comes back whole.
        File.WriteAllLines(DatFile, {"MY SQL", "dbhost", "yes", "sa", FenreNorLibrary.Encryption64.Encrypt("pa ss", "YOUR_ENCRYPTION_KEY"), "hr", ""})
        OnUiThread(Sub(form)
                       Assert.Equal("MY SQL", form.cmbDatabaseType.Text)
                       Assert.Equal("dbhost", form.txtDatabaseSource.Text)
                       Assert.Equal("sa", form.txtUsername.Text)
                       Assert.Equal("pa ss", form.txtPassword.Text)
                       Assert.Equal("hr", form.txtDatabase.Text)
                       Assert.True(form.chkAuthentication.Checked)
                   End Sub)
    End Sub

    <Fact>
    Public Sub OkWritesTheSettingsAndCancelWritesNothing()
        File.Delete(DatFile)
        OnUiThread(Sub(form)
                       FillMySql(form, "secret")
                       form.Cancel_Button.PerformClick()
                       Assert.Equal(DialogResult.Cancel, form.DialogResult)
                   End Sub)
        ' Checked after the form's thread has ended: Cancel must not create the file.
        Assert.False(File.Exists(DatFile))
        OnUiThread(Sub(form)
                       FillMySql(form, "secret")
                       form.chkAuthentication.Checked = True
                       form.OK_Button.PerformClick()
                       Assert.Equal(DialogResult.OK, form.DialogResult)
                   End Sub)
        Dim lines As String() = File.ReadAllLines(DatFile)
        ' User and database are both attendance here, so indexes 3 and 5 can't tell them apart;
        ' the opening test, with sa and hr, does.
        Assert.Equal(7, lines.Length)
        Assert.Equal({"MY SQL", "127.0.0.1", "yes", "attendance"}, lines.Take(4).ToArray())
        Assert.NotEqual("secret", lines(4))
        ' The stored password is not the plain text and decrypts under the same key the opening
        ' test encrypts with.
        Assert.Equal("secret", FenreNorLibrary.Encryption64.Decrypt(lines(4), "YOUR_ENCRYPTION_KEY"))
        Assert.Equal("attendance", lines(5))
    End Sub

    <Fact>
    Public Sub TestConnectionReportsSuccessOrFailure()
        OnUiThread(Sub(form)
                       FillMySql(form, "attendance")
                       ' Each click shows one box, read and closed before the next click; a wrong
                       ' password must be reported as Failed in the box.
                       Assert.Equal("Database connection Status: Success", MessageAfterClick(form.btnTestConnection))
                       form.txtPassword.Text = "wrong"
                       Assert.Equal("Database connection Status: Failed", MessageAfterClick(form.btnTestConnection))
                   End Sub)
    End Sub

    <Fact>
    Public Sub TestConnectionToSqlServerFailsAndTheFormStays()
        OnUiThread(Sub(form)
                       FillMySql(form, "attendance")
                       form.cmbDatabaseType.Text = "MS SQL Server"
                       ' The MySQL details tried as MS SQL Server fail, and the form is still
                       ' visible after the box is closed.
                       Assert.Equal("Database connection Status: Failed", MessageAfterClick(form.btnTestConnection))
                       Assert.True(form.Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AccessTakesAPathAndNoDatabaseName()
        OnUiThread(Sub(form)
                       ' Access takes a file path, so choosing it turns the path button on and the
                       ' database name off; choosing MY SQL turns them back.
                       form.cmbDatabaseType.SelectedItem = "MS Access"
                       Assert.True(form.btnPath.Enabled)
                       Assert.False(form.txtDatabase.Enabled)
                       form.cmbDatabaseType.SelectedItem = "MY SQL"
                       Assert.False(form.btnPath.Enabled)
                       Assert.True(form.txtDatabase.Enabled)
                   End Sub)
    End Sub

End Class
