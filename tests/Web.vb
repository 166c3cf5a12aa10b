''' <summary>A browser-like client of the running site: it keeps the cookie and posts forms back with their fields.</summary>
Public Class Web

    Public Shared ReadOnly Root As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/")
    Private ReadOnly Cookies As New CookieContainer
    Public Property Html As String = ""
    Public Property Url As String = ""

    Shared Sub New()
        ' The tests start the site as the README does (it returns at once when the site is up).
        Dim dir As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until dir Is Nothing OrElse File.Exists(Path.Combine(dir.FullName, "scripts/start-site"))
            dir = dir.Parent
        Loop
        If dir IsNot Nothing AndAlso Environment.GetEnvironmentVariable("SITE_URL") Is Nothing Then
            Process.Start(New ProcessStartInfo("bash", Path.Combine(dir.FullName, "scripts/start-site")) With {.UseShellExecute = False}).WaitForExit()
        End If
    End Sub

    Private Function Send(ByVal path As String, ByVal body As Byte(), ByVal contentType As String) As String
        Dim req = CType(WebRequest.Create(New Uri(New Uri(If(Url = "", Root, Url)), path)), HttpWebRequest)
        req.CookieContainer = Cookies
        req.Timeout = 600000
        If body IsNot Nothing Then
            req.Method = "POST"
            req.ContentType = contentType
            Using s = req.GetRequestStream() : s.Write(body, 0, body.Length) : End Using
        End If
        Dim resp As HttpWebResponse
        Try
            resp = CType(req.GetResponse(), HttpWebResponse)
        Catch ex As WebException When ex.Response IsNot Nothing
            resp = CType(ex.Response, HttpWebResponse)
        End Try
        Using r As New StreamReader(resp.GetResponseStream())
            Url = resp.ResponseUri.ToString()
            Html = r.ReadToEnd()
        End Using
        resp.Close()
        Return Html
    End Function

    Public Function [Get](ByVal path As String) As String
        Return Send(path, Nothing, Nothing)
    End Function

    ''' <summary>The fields a browser would post from the current page's form: inputs, ticked boxes, chosen options, text areas.</summary>
    Public Function Fields() As Dictionary(Of String, String)
        Dim f As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input\b[^>]*>", RegexOptions.IgnoreCase)
            Dim name = Attr(m.Value, "name"), type = If(Attr(m.Value, "type"), "text").ToLower()
            If name Is Nothing OrElse type = "submit" OrElse type = "button" OrElse type = "file" OrElse type = "image" Then Continue For
            If (type = "checkbox" OrElse type = "radio") AndAlso Not Regex.IsMatch(m.Value, "\bchecked\b", RegexOptions.IgnoreCase) Then Continue For
            f(name) = If(Attr(m.Value, "value"), If(type = "checkbox", "on", ""))
        Next
        For Each m As Match In Regex.Matches(Html, "<select\b[^>]*>(.*?)</select>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim opts = Regex.Matches(m.Groups(1).Value, "<option\b[^>]*>", RegexOptions.IgnoreCase).Cast(Of Match)()
            Dim chosen = If(opts.FirstOrDefault(Function(o) o.Value.Contains("selected")), opts.FirstOrDefault())
            If chosen IsNot Nothing Then f(Attr(m.Value, "name")) = Attr(chosen.Value, "value")
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea\b[^>]*>(.*?)</textarea>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            f(Attr(m.Value, "name")) = WebUtility.HtmlDecode(m.Groups(1).Value.TrimStart(ControlChars.Cr, ControlChars.Lf))
        Next
        Return f
    End Function

    Private Shared Function Attr(ByVal tag As String, ByVal name As String) As String
        Dim m = Regex.Match(tag, "\b" & name & "\s*=\s*(""([^""]*)""|'([^']*)')", RegexOptions.IgnoreCase)
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(2).Value & m.Groups(3).Value), Nothing)
    End Function

    ''' <summary>The full name the current page's form gives the control whose id is id (id itself when it is a name already, or no name ends so).</summary>
    Public Function FullName(ByVal id As String) As String
        Dim names = Regex.Matches(Html, "name=""([^""]+)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
        Return If(names.Contains(id), id, If(names.FirstOrDefault(Function(n) n.EndsWith("$" & id)), id))
    End Function

    ''' <summary>The form's fields with the pairs over them: a control's id stands for its full name, and a value "=text" picks the option shown as text.</summary>
    Private Function FieldsWith(ByVal pairs() As String) As Dictionary(Of String, String)
        Dim f = Fields()
        For i = 0 To pairs.Length - 1 Step 2
            Dim name = FullName(pairs(i)), value = pairs(i + 1)
            If value IsNot Nothing AndAlso value.StartsWith("=") Then
                Dim sel = Regex.Match(Html, "<select[^>]*name=""" & Regex.Escape(name) & """.*?</select>", RegexOptions.Singleline).Value
                value = Regex.Match(sel, "value=""([^""]*)"">" & value.Substring(1) & "<").Groups(1).Value
            End If
            f(name) = value
        Next
        Return f
    End Function

    ''' <summary>Posts the current form back with the given pairs over its fields, as FieldsWith takes them (a button's id and value click it; "__EVENTTARGET" raises a postback event).</summary>
    Public Function Post(ByVal ParamArray pairs() As String) As String
        Dim f = FieldsWith(pairs)
        Dim action = Attr(Regex.Match(Html, "<form\b[^>]*>", RegexOptions.IgnoreCase).Value, "action")
        Dim body = String.Join("&", f.Select(Function(kv) WebUtility.UrlEncode(kv.Key) & "=" & WebUtility.UrlEncode(If(kv.Value, ""))))
        Return Send(action, Text.Encoding.UTF8.GetBytes(body), "application/x-www-form-urlencoded")
    End Function

    ''' <summary>Posts the current form as multipart/form-data with one file in the upload field (its name or id), the pairs as Post takes them.</summary>
    Public Function Upload(ByVal fileField As String, ByVal fileName As String, ByVal content As Byte(), ByVal ParamArray pairs() As String) As String
        Dim f = FieldsWith(pairs)
        fileField = FullName(fileField)
        Dim b = "----testboundary" & Guid.NewGuid().ToString("N")
        Dim ms As New MemoryStream
        Dim put = Sub(s As String) ms.Write(Text.Encoding.UTF8.GetBytes(s), 0, Text.Encoding.UTF8.GetByteCount(s))
        For Each kv In f
            put("--" & b & vbCrLf & "Content-Disposition: form-data; name=""" & kv.Key & """" & vbCrLf & vbCrLf & kv.Value & vbCrLf)
        Next
        put("--" & b & vbCrLf & "Content-Disposition: form-data; name=""" & fileField & """; filename=""" & fileName & """" & vbCrLf & "Content-Type: application/octet-stream" & vbCrLf & vbCrLf)
        ms.Write(content, 0, content.Length)
        put(vbCrLf & "--" & b & "--" & vbCrLf)
        Dim action = Attr(Regex.Match(Html, "<form\b[^>]*>", RegexOptions.IgnoreCase).Value, "action")
        Return Send(action, ms.ToArray(), "multipart/form-data; boundary=" & b)
    End Function

    ''' <summary>Follows the link called text in the first grid row that matches the pattern row.</summary>
    Public Sub Follow(ByVal row As String, ByVal text As String)
        Dim r = Regex.Matches(Html, "<tr>.*?</tr>", RegexOptions.Singleline).Cast(Of Match)().First(Function(m) Regex.IsMatch(m.Value, row)).Value
        [Get](WebUtility.HtmlDecode(Regex.Match(r, "href=[""']([^""']*)[""']>" & text & "<").Groups(1).Value))
    End Sub

    ''' <summary>A new client that has sent the login page a system user's name and password.</summary>
    Public Shared Function Login(ByVal user As String, ByVal password As String) As Web
        Dim w As New Web
        w.Get("Default.aspx")
        w.Post("txtLogin", user, "txtPassword", password, "btnLogin", "Login")
        Return w
    End Function

    ''' <summary>A new client logged in as the seed admin.</summary>
    Public Shared Function Admin() As Web
        Return Login("Admin", "admin123")
    End Function

    ''' <summary>prefix and eight characters of a new Guid.</summary>
    Public Shared Function Unique(ByVal prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

End Class
