Imports System.Collections.Specialized
Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' WebForm1 over HTTP, on the host that run.sh starts with the loopback device stand-in.
Public Class WebForm1Tests
    Private ReadOnly address As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("WEB_PORT"), "8089") & "/WebApplication/WebForm1.aspx"

    ' Loads the page, then posts it back with its hidden fields, the device and the command.
    Private Function Submit(ByVal device As String, ByVal command As String) As String
        Using client As New WebClient()
            Dim form As New NameValueCollection()
            For Each hidden As Match In Regex.Matches(client.DownloadString(address), "<input type=""hidden"" name=""([^""]*)"" id=""[^""]*"" value=""([^""]*)""")
                form.Add(hidden.Groups(1).Value, WebUtility.HtmlDecode(hidden.Groups(2).Value))
            Next
            form.Add("comboDevice", device)
            form.Add("textCommand", command)
            form.Add("Button1", "Submit")
            Return Text.Encoding.UTF8.GetString(client.UploadValues(address, form))
        End Using
    End Function

    Private Shared Function TextArea(ByVal page As String, ByVal id As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(page, "id=""" & id & """[^>]*>([^<]*)</textarea>").Groups(1).Value).Trim()
    End Function

    <Fact>
    Public Sub Submit_on_the_stand_in_shows_success_and_the_response()
        For Each command As String In {"ATZ", "AT&V"}
            Dim page As String = Submit("/dev/ttyUSB0", command)
            Assert.Equal("SUCCESS", TextArea(page, "textResult"))
            Assert.Equal(command, TextArea(page, "textResponse"))
        Next
    End Sub

    <Fact>
    Public Sub Submit_on_a_missing_device_shows_the_error_and_its_description()
        Assert.Equal("ERROR 1002 ( Operating system error 2: No such file or directory )", TextArea(Submit("COM2", "ATZ"), "textResult"))
    End Sub

    <Fact>
    Public Sub A_device_that_is_not_listed_is_refused()
        Dim page As String = Submit("COM9", "ATZ")
        Assert.Equal("ERROR ( unknown device )", TextArea(page, "textResult"))
        Assert.Equal("", TextArea(page, "textResponse"))
    End Sub
End Class
