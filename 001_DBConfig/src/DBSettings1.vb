' Lets the user choose a database type and its connection details, save them to a db.dat text file
' in the application folder, reload them when the form opens, and test a live connection. Saving
' and loading use the same line order: type, source, "yes"/"no" for the authentication box, user
' name, password encrypted with Encryption64, and database name. The test button builds an OLE DB
' or ODBC connection string from the current form fields rather than from the file, so settings
' can be tried before they are saved. Changing the type in the combo box switches between the path
' browser and the database name field.
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.Odbc


Public Class DBSettings1

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' Seven slots (0 to 6) are declared but only 0 to 5 are filled; the index of each value is
        ' the line number that DBSettings1_Load reads it back from, so the two methods must change
        ' together.
        Dim Config(6) As String

        Config(0) = cmbDatabaseType.Text
        Config(1) = txtDatabaseSource.Text
        If chkAuthentication.Checked Then
            Config(2) = "yes"
        Else
            Config(2) = "no"
        End If
        Config(3) = txtUsername.Text
        ' Only the encrypted password is written; DBSettings1_Load decrypts it with the same key
        ' argument, so the two key strings must stay identical for the password to round-trip.
        Config(4) = Encryption64.Encrypt(txtPassword.Text, "YOUR_ENCRYPTION_KEY")
        Config(5) = txtDatabase.Text


        ' Overwrites any existing file; with ASCII encoding, non-ASCII characters in any field are
        ' written as '?'.
        File.WriteAllLines(AppDomain.CurrentDomain.BaseDirectory + "\db.dat", Config, System.Text.Encoding.ASCII)
        ' Lets a caller that opened the form with ShowDialog tell Save from Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub DBSettings1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If File.Exists(AppDomain.CurrentDomain.BaseDirectory + "\db.dat") Then
            ' Each line becomes the array element with the same index it was written from in
            ' OK_Button_Click.
            Dim ConnectionParms As String() = File.ReadAllLines(My.Application.Info.DirectoryPath + "\db.dat")

            ' Matches the combo text exactly as it was saved; any other first line leaves the form
            ' at its designer defaults.
            Select Case ConnectionParms(0)
                Case "MS Access"
                    Me.cmbDatabaseType.Text = "MS Access"
                    ' If the file is short, the index error is swallowed and fields set before it
                    ' keep their new values: a four-line file fills the source and user name, then
                    ' stops when it reads index 4.
                    Try

                        txtDatabase.Text = ""
                        txtDatabaseSource.Text = ConnectionParms(1)
                        txtUsername.Text = ConnectionParms(3)
                        txtPassword.Text = Encryption64.Decrypt(ConnectionParms(4), "YOUR_ENCRYPTION_KEY")
                        txtDatabase.Text = ConnectionParms(5)
                        ' Only the exact lowercase "yes" checks the box; any other text clears it.
                        If ConnectionParms(2) = "yes" Then
                            chkAuthentication.Checked = True
                        Else
                            chkAuthentication.Checked = False
                        End If
                    Catch ex As Exception

                    End Try
                Case "MS SQL Server"
                    Me.cmbDatabaseType.Text = "MS SQL Server"
                    Try
                        ' This branch reads index 5 first, so a file with fewer than six lines
                        ' loads nothing here except the type.
                        txtDatabase.Text = ConnectionParms(5)
                        txtDatabaseSource.Text = ConnectionParms(1)
                        txtUsername.Text = ConnectionParms(3)
                        txtPassword.Text = Encryption64.Decrypt(ConnectionParms(4), "YOUR_ENCRYPTION_KEY")
                        If ConnectionParms(2) = "yes" Then
                            chkAuthentication.Checked = True
                        Else
                            chkAuthentication.Checked = False
                        End If
                    Catch ex As Exception

                    End Try
                Case "MY SQL"
                    Me.cmbDatabaseType.Text = "MY SQL"
                    Try

                        txtDatabase.Text = ""
                        txtDatabaseSource.Text = ConnectionParms(1)
                        txtUsername.Text = ConnectionParms(3)
                        txtPassword.Text = Encryption64.Decrypt(ConnectionParms(4), "YOUR_ENCRYPTION_KEY")
                        txtDatabase.Text = ConnectionParms(5)
                        If ConnectionParms(2) = "yes" Then
                            chkAuthentication.Checked = True
                        Else
                            chkAuthentication.Checked = False
                        End If
                    Catch ex As Exception

                    End Try
                Case ""

            End Select
        End If
    End Sub

    Private Sub btnPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPath.Click


        ' The path changes only when the user confirms a file; cancelling keeps the old text.
        If OpenFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then

            txtDatabaseSource.Text = OpenFileDialog1.FileName

        End If

    End Sub

    Private Sub btnTestConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestConnection.Click

        Dim DBServer As String
        Dim DBUse As String
        Dim Password As String
        Dim Database As String
        Dim Port As Integer

        ' A type that matches no case below does nothing, and no message is shown.
        Dim connection As String = cmbDatabaseType.Text
        Dim sqlcon As String
        Dim strAuth As String

        Select Case (connection)


            Case "MS SQL Server"
                DBServer = txtDatabaseSource.Text
                DBUse = txtUsername.Text
                Password = txtPassword.Text


                strAuth = ""
                ' Checked keeps the SQL user name and password and only adds
                ' MultipleActiveResultSets; unchecked adds Integrated Security=SSPI, which makes
                ' the provider log on with the Windows account.
                If chkAuthentication.Checked = True Then
                    strAuth = "MultipleActiveResultSets=True"
                Else
                    strAuth = "Integrated Security=SSPI"
                End If


                ' For example, server "srv", database "app", user "u", password "p" with the box
                ' checked gives "Provider=SQLOLEDB;Data Source=srv;Database=app;User
                ' Id=u;Password=p;MultipleActiveResultSets=True".
                sqlcon = "Provider=SQLOLEDB;Data Source=" & DBServer & ";Database=" & txtDatabase.Text & ";User Id=" & DBUse & ";Password=" & Password & ";" & strAuth
                Dim odbconconnection As New System.Data.OleDb.OleDbConnection(sqlcon)
                Try
                    odbconconnection.Open()
                    ' The connection is closed straight after opening, so the test checks only
                    ' reachability and credentials, not any query.
                    odbconconnection.Close()
                    MessageBox.Show("Database connection Status: Success", "Database Connection", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Catch ex As Exception
                    MessageBox.Show("Database connection Status: Failed", "Database Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Case "MS Access"
                DBServer = txtDatabaseSource.Text
                DBUse = txtUsername.Text
                Password = txtPassword.Text


                strAuth = ""
                If chkAuthentication.Checked = True Then
                    ' For Access the box means the file has a database password; the user name
                    ' field is not used in this string.
                    strAuth = "Jet OLEDB:Database Password=" & Password & ";"
                Else
                    strAuth = "Persist Security Info=False;"
                End If

                Dim accessconstring As String
                ' Data Source is the file path, normally chosen with btnPath.
                accessconstring = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & DBServer & ";" & strAuth

                Dim odbconconnection As New System.Data.OleDb.OleDbConnection(accessconstring)
                Try
                    odbconconnection.Open()
                    odbconconnection.Close()
                    MessageBox.Show("Database connection Status: Success", "Database Connection", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Catch ex As Exception
                    MessageBox.Show("Database connection Status: Failed", "Database Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Case "Oracle"
                DBServer = txtDatabaseSource.Text
                DBUse = txtUsername.Text
                Password = txtPassword.Text
                Database = txtDatabase.Text
                Port = 1521

                Dim oraclecon As String
                oraclecon = "DRIVER={Oracle in XE}; SERVER=" & DBServer & ";DATABASE=" & Database & ";UID=" & DBUse & ";PWD=" & Password & ";"

                ' Uses the ODBC driver named in the string, so the test succeeds only where that
                ' driver is installed.
                Dim odbcconnection As New System.Data.Odbc.OdbcConnection(oraclecon)
                Try
                    odbcconnection.Open()
                    odbcconnection.Close()
                    MessageBox.Show("Database connection Status: Success", "Database Connection", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Catch ex As Exception
                    MessageBox.Show("Database connection Status: Failed", "Database Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

                odbcconnection.Dispose()
            Case "MY SQL"
                DBServer = txtDatabaseSource.Text
                DBUse = txtUsername.Text
                Password = txtPassword.Text
                Database = txtDatabase.Text
                ' The port is fixed at the MySQL default and cannot be set from the form.
                Port = 3306


                Dim mySQLConection As String
                mySQLConection = "DRIVER={MySQL ODBC 5.3 ANSI Driver}; SERVER=" & DBServer & ";Port=" & Port & ";DATABASE=" & Database & ";USER=" & DBUse & ";PASSWORD=" & Password & ";"

                ' The port and the other fields are joined as keyword=value pairs separated by
                ' semicolons.
                Dim odbcconnection As New System.Data.Odbc.OdbcConnection(mySQLConection)
                Try
                    odbcconnection.Open()
                    odbcconnection.Close()
                    MessageBox.Show("Database connection Status: Success", "Database Connection", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Catch ex As Exception
                    MessageBox.Show("Database connection Status: Failed", "Database Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

                ' Disposed after the Try so the connection object is released whether the test
                ' passed or failed.
                odbcconnection.Dispose()
        End Select
    End Sub

    Private Sub cmbDatabaseType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatabaseType.SelectedIndexChanged
        ' Access opens a file, so the browser is enabled and the database name is disabled; every
        ' other type reverses this.
        Select Case (cmbDatabaseType.Text)
            Case "MS Access"
                btnPath.Enabled = True
                txtDatabase.Enabled = False

            Case Else
                btnPath.Enabled = False
                txtDatabase.Enabled = True
        End Select
    End Sub
End Class
