Imports System.Data
Imports System.Data.SqlClient

Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO

Partial Public Class AddEdit_AddEditCompany
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' This field is rebuilt on every request, so between postbacks its value comes from
    ''' lblCompanyId. A value of 0 means a new company is being added.
    ''' </summary>
    Public CompanyId As Integer
    ''' <summary>
    ''' Holds the logo bytes. On first display these are the bytes loaded from the database; when
    ''' saving, they are the JPEG re-encoding of an upload.
    ''' </summary>
    Public pic() As Byte

    Protected Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Response.Redirect("../Companies.aspx")
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then

            btnOK.Text = "Add"
            ' The label carries the id across postbacks, and btnOK_Click reads it back to choose
            ' between adding and editing or deleting.
            lblCompanyId.Text = 0
            trLogo.Visible = False

            If Not Request.QueryString("Code") Is Nothing Then
                Try
                    ' Converting the query string to Integer throws for text such as "abc", and
                    ' the catch turns that into 0, so the page stays in add mode. A value of "12"
                    ' gives edit mode for company 12.
                    CompanyId = Request.QueryString("Code")
                Catch ex As Exception
                    CompanyId = 0
                End Try
                lblCompanyId.Text = CompanyId

                If CompanyId <> 0 Then

                    trLogo.Visible = True

                    ' Any value for Command switches the page into delete confirmation. Without
                    ' Command, the button saves edits.
                    If Request.QueryString("Command") Is Nothing Then
                        btnOK.Text = "Save"
                    Else
                        btnOK.Text = "Delete"
                        ltlMessage.Text = "Are you sure you want to delete? "
                    End If


                    Dim master As New FenreNorLibrary.Masters
                    Dim Ds As New DataSet
                    master.GetCompanyDetails(CompanyId, Ds)

                    ' Only the first row of the first returned table is used to fill the form.
                    txtCompanyName.Text = Ds.Tables(0).Rows(0)("CompanyName")
                    txtDescription.Text = Ds.Tables(0).Rows(0)("Description")

                    ' The placeholder stays unless the Logo column holds at least one byte.
                    CompanyLogo.ImageUrl = "~/pics/noCompanyLogo.jpg"
                    If Not IsDBNull(Ds.Tables(0).Rows(0)("Logo")) Then
                        pic = CType(Ds.Tables(0).Rows(0)("Logo"), Byte())
                        If pic.Length = 0 Then
                        Else
                            ' The stored bytes are embedded inline as a base64 data URL, so no
                            ' separate image request is needed.
                            CompanyLogo.ImageUrl = "data:image/jpg;base64," + System.Convert.ToBase64String(pic)
                        End If

                    End If


                End If

            End If

        End If
    End Sub

    Protected Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim masters As New FenreNorLibrary.Masters
        CompanyId = lblCompanyId.Text
        Dim msImage As MemoryStream

        ' Cleared first so that, when nothing is uploaded, Nothing is what reaches AddEditCompany
        ' as the logo.
        pic = Nothing
        If fileUploadImg.HasFile Then
            Try
                pic = fileUploadImg.FileBytes

                msImage = New MemoryStream(pic, 0, pic.Length)
                msImage.Write(pic, 0, pic.Length)
                msImage.Position = 0
                ' Decoding through System.Drawing and saving again as JPEG means any image format
                ' it can read is stored as JPEG. A file it can't decode lands in the catch.
                Dim logoImage As System.Drawing.Image = System.Drawing.Image.FromStream(msImage)
                Dim msSource As MemoryStream = msImage

                msImage = New MemoryStream()
                logoImage.Save(msImage, ImageFormat.Jpeg)
                logoImage.Dispose()
                msSource.Dispose()

                ' VB array bounds are inclusive, so a 5000-byte stream gives New Byte(4999), which
                ' has exactly 5000 elements.
                pic = New Byte(msImage.Length - 1) {}
                msImage.Position = 0
                msImage.Read(pic, 0, CInt(msImage.Length))
                msImage.Dispose()

                CompanyLogo.ImageUrl = "data:image/jpg;base64," + System.Convert.ToBase64String(pic)

            Catch ex As Exception
                ltlMessage.Text = "Error occured while uploading Company Logo"
                ' Leaving here skips every save or delete below when the upload can't be
                ' processed.
                Exit Sub
            End Try
        End If

        Dim intRetValue As Integer

        ' The button text set in Page_Load, not the query string, decides between save and delete
        ' for an existing id.
        If CompanyId <> 0 Then
            'If the CompanyId = 0, We are trying to add, if it is <> 0 then need to Edit or Delete
            If btnOK.Text.ToLower = "save" Then
                If txtCompanyName.Text = "" Then
                    ltlMessage.Text = "Company name cannot be blank."
                    Exit Sub
                End If
                ' Apostrophes are stripped and each '#' becomes the literal "@123456" in both name
                ' and description. A returned 1 signals a duplicate name.
                masters.AddEditCompany(txtCompanyName.Text.Replace("'", "").Replace("#", "@123456"), txtDescription.Text.Replace("'", "").Replace("#", "@123456"), CompanyId, pic, intRetValue)
                If intRetValue = 1 Then
                    ltlMessage.Text = "Duplicate Company name."
                Else
                    ltlMessage.Text = "Company details saved successfully."
                    btnOK.Enabled = False
                End If

            Else
                'We are trying to Delete
                masters.DeleteCompany(CompanyId, intRetValue)
                ' A returned 1 means dependent records block the delete.
                If intRetValue = 1 Then
                    ltlMessage.Text = "Records with this Company exist. Unable to delete."
                Else
                    ltlMessage.Text = "Company deleted successfully."
                    ' Disabling the button after success stops the same action being repeated from
                    ' this page.
                    btnOK.Enabled = False
                End If
            End If

        Else
            'This Id is 0, so we are trying to add a new Company
            If txtCompanyName.Text = "" Then
                ltlMessage.Text = "Company name cannot be blank."
                Exit Sub
            End If
            intRetValue = 0
            masters.AddEditCompany(txtCompanyName.Text.Replace("'", "").Replace("#", "@123456"), txtDescription.Text.Replace("'", "").Replace("#", "@123456"), CompanyId, pic, intRetValue)
            If intRetValue = 1 Then
                ltlMessage.Text = "Error: Duplicate Company name."
                Exit Sub
            Else
                ltlMessage.Text = "Company details added successfully."
                btnOK.Enabled = False
            End If

        End If

    End Sub

   
End Class
