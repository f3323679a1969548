Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>Uses the started site (SITE_URL, by default http://127.0.0.1:8080) as a browser does: signs in through
''' the stand-in, opens the page and posts its form back with the fields a browser sends.</summary>
Public Class PageClient
    Public Shared ReadOnly Site As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")
    Public Const InPatient As String = "IpNo=TIP1&Pt_No=TP1&DoCode=TD1&Cmodule=NS"
    Private ReadOnly http As HttpClient
    Private url As String
    Public Property Html As String

    Public Sub New(Optional ByVal signIn As String = "UserCode=TU1&UserName=Test+Nurse&HoCode=TH&OutletCode=TNS1&CACounterCode=TCA1&CAMedReqToOuCode=TPO1")
        http = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
        If signIn <> "" Then Send(Site & "/SignIn.ashx", New StringContent(signIn & "&ReturnUrl=/SignIn.ashx", Text.Encoding.UTF8, "application/x-www-form-urlencoded"))
    End Sub

    Private Function Send(ByVal address As String, ByVal content As HttpContent) As PageClient
        Dim response = If(content Is Nothing, http.GetAsync(address), http.PostAsync(address, content)).Result
        Html = response.Content.ReadAsStringAsync().Result
        Assert.True(response.IsSuccessStatusCode, Html)
        url = response.RequestMessage.RequestUri.ToString
        Return Me
    End Function

    Public Function Open(ByVal query As String) As PageClient
        Return Send(Site & "/NS/MedicineRequest.aspx?" & query, Nothing)
    End Function

    Public ReadOnly Property Address As String
        Get
            Return url
        End Get
    End Property

    ''' <summary>The full name of the form field whose name is, or ends in $, the given one (the last such: the
    ''' repeater's entry row is its last item).</summary>
    Public Function Name(ByVal shortName As String) As String
        Dim found = Regex.Matches(Html, "name=""((?:[^""]*\$)?" & Regex.Escape(shortName) & ")""").Cast(Of Match)().LastOrDefault()
        Assert.True(found IsNot Nothing, "no field " & shortName)
        Return found.Groups(1).Value
    End Function

    Private Shared Function Attr(ByVal tag As String, ByVal attrName As String) As String
        Dim m = Regex.Match(tag, "\s" & attrName & "=""([^""]*)""")
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function

    ''' <summary>The fields a browser posts: enabled inputs (checked boxes only, no buttons), selects, text areas.</summary>
    Public Function Fields() As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input[^>]*>")
            Dim type = If(Attr(m.Value, "type"), "text"), fieldName = Attr(m.Value, "name")
            If fieldName Is Nothing OrElse Attr(m.Value, "disabled") IsNot Nothing OrElse {"submit", "image", "button"}.Contains(type) Then Continue For
            If (type = "checkbox" OrElse type = "radio") AndAlso Attr(m.Value, "checked") Is Nothing Then Continue For
            result(fieldName) = If(Attr(m.Value, "value"), If(type = "checkbox", "on", ""))
        Next
        For Each m As Match In Regex.Matches(Html, "<select([^>]*)>(.*?)</select>", RegexOptions.Singleline)
            If Attr(m.Groups(1).Value, "disabled") IsNot Nothing Then Continue For
            Dim options = Regex.Matches(m.Groups(2).Value, "<option[^>]*>").Cast(Of Match)()
            Dim chosen = If(options.FirstOrDefault(Function(o) o.Value.Contains("selected")), options.FirstOrDefault())
            If chosen IsNot Nothing Then result(Attr(m.Groups(1).Value, "name")) = Attr(chosen.Value, "value")
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea([^>]*)>(.*?)</textarea>", RegexOptions.Singleline)
            result(Attr(m.Groups(1).Value, "name")) = WebUtility.HtmlDecode(m.Groups(2).Value).TrimStart(ChrW(13), ChrW(10))
        Next
        Return result
    End Function

    ''' <summary>Posts the form back with the given fields changed (short names work: see Name; Nothing leaves a field out, as an unchecked box), as a click on
    ''' the button named by clicked (an image button gets .x and .y).</summary>
    Public Function Post(ByVal clicked As String, ByVal ParamArray changes() As String) As PageClient
        Dim form = Fields()
        For i As Integer = 0 To changes.Length - 2 Step 2
            Dim full = If(form.ContainsKey(changes(i)), changes(i), Name(changes(i)))
            If changes(i + 1) Is Nothing Then form.Remove(full) Else form(full) = changes(i + 1)
        Next
        If clicked <> "" Then
            Dim full = Name(clicked)
            If Regex.IsMatch(Html, "type=""image"" name=""" & Regex.Escape(full) & """") Then
                form(full & ".x") = "1" : form(full & ".y") = "1"
            Else
                form(full) = Attr(Regex.Match(Html, "<input[^>]*name=""" & Regex.Escape(full) & """[^>]*>").Value, "value")
            End If
        End If
        Return Send(url, New FormUrlEncodedContent(form))
    End Function

    ''' <summary>The value the page holds in a field (short names work).</summary>
    Public Function Value(ByVal shortName As String) As String
        Dim form = Fields()
        Dim full = Name(shortName)
        Return If(form.ContainsKey(full), form(full), Attr(Regex.Match(Html, "<input[^>]*name=""" & Regex.Escape(full) & """[^>]*>").Value, "value"))
    End Function
End Class
