' A browser on the running site: its cookies, the page it shows, and that page's form posted back as a
' browser posts it (every input as it stands, the clicked button or __EVENTTARGET, files)
Public Class Browser
    Private Const Content As String = "ctl00$MainContent$"
    Private ReadOnly cookies As New Net.CookieContainer
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = cookies}) With {.BaseAddress = New Uri(Environment.GetEnvironmentVariable("SITE_URL"))}
    Public Property Page As String
    Public Property Address As Uri

    Public Function Open(path As String) As Browser
        Return Send(New HttpRequestMessage(HttpMethod.Get, path))
    End Function

    Public Function Download(path As String) As Byte()
        Return client.GetByteArrayAsync(path).Result
    End Function

    ' Clicks a button of the content
    Public Function Click(button As String, ParamArray fields() As (String, Object)) As Browser
        Return Post(fields.Append((button, Input(button))).ToArray())
    End Function

    ' Raises a control's postback, as its script does
    Public Function PostBack(target As String, argument As String, ParamArray fields() As (String, Object)) As Browser
        Return Post(fields.Concat({("__EVENTTARGET", CObj(Content & target)), ("__EVENTARGUMENT", argument)}).ToArray())
    End Function

    ' Posts the form with its inputs changed by the fields: content control IDs, or hidden names; a Byte() is a file
    Private Function Post(fields() As (String, Object)) As Browser
        Dim form As New MultipartFormDataContent
        Dim values = Regex.Matches(Page, "<input [^>]*>").Where(Function(input) Not Regex.IsMatch(input.Value, "type=""(submit|file)""")).
            ToDictionary(Function(input) Attribute(input.Value, "name"), Function(input) CObj(Attribute(input.Value, "value")))
        For Each field In fields
            values(If(field.Item1.StartsWith("__"), field.Item1, Content & field.Item1)) = field.Item2
        Next
        For Each value In values
            If TypeOf value.Value Is Byte() Then
                form.Add(New ByteArrayContent(value.Value), value.Key, "picture.bmp")
            Else
                form.Add(New StringContent(value.Value), value.Key)
            End If
        Next
        Return Send(New HttpRequestMessage(HttpMethod.Post, Address) With {.Content = form})
    End Function

    Private Function Send(request As HttpRequestMessage) As Browser
        Dim response As HttpResponseMessage = client.Send(request)
        Page = response.Content.ReadAsStringAsync().Result
        Assert.True(response.IsSuccessStatusCode, Page)
        Address = response.RequestMessage.RequestUri
        Return Me
    End Function

    Public Function Cookie(name As String) As String
        Return cookies.GetCookies(client.BaseAddress)(name).Value
    End Function

    ' The text of a content element, the value of a content input
    Public Function Text(id As String) As String
        Return Net.WebUtility.HtmlDecode(Regex.Match(Page, "id=""ctl00_MainContent_" & id & """[^>]*>([^<]*)<").Groups(1).Value)
    End Function

    Public Function Input(id As String) As String
        Return Attribute(Regex.Match(Page, "<input [^>]*name=""ctl00\$MainContent\$" & id & """[^>]*>").Value, "value")
    End Function

    Private Shared Function Attribute(tag As String, name As String) As String
        Return Net.WebUtility.HtmlDecode(Regex.Match(tag, " " & name & "=""([^""]*)""").Groups(1).Value)
    End Function

    ' The grid's data rows, each the texts of its cells
    Public Function Rows() As String()()
        Dim grid As String = Regex.Match(Page, "<table[^>]*id=""ctl00_MainContent_grdview"".*?</table>", RegexOptions.Singleline).Value
        Return Regex.Matches(grid, "<tr>\s*<td>(.*?)</tr>", RegexOptions.Singleline).
            Select(Function(row) Regex.Matches("<td>" & row.Groups(1).Value, "<td>(.*?)</td>", RegexOptions.Singleline).
                Select(Function(cell) Net.WebUtility.HtmlDecode(Regex.Replace(cell.Groups(1).Value, "<[^>]*>", ""))).ToArray()).ToArray()
    End Function
End Class
