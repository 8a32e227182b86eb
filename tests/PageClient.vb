Imports System.Collections.Generic
Imports System.Configuration
Imports System.Linq
Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' Drives the page over HTTP as the browser does: signs in through the sign-in address, then posts
''' the form back with __EVENTTARGET, as the page's buttons and pager links do.
''' </summary>
Public Class PageClient

    Public Const PagePath As String = "FAInterface/HospitalIncomeGroupMapping.aspx"

    Private ReadOnly _oCookies As New CookieContainer

    ''' <summary>The last page that came back, and the path it came from after redirects.</summary>
    Public Property Html As String
    Public Property LastPath As String

    ''' <summary>The form's text and hidden fields, as the next postback sends them.</summary>
    Public ReadOnly Fields As New Dictionary(Of String, String)

    Public Shared Function SignIn(ByVal sHoCode As String) As PageClient
        Dim oClient As New PageClient
        oClient.Load(oClient.Request("Login.aspx?UserCode=tester&HoCode=" & sHoCode))
        Return oClient
    End Function

    Public Function Request(ByVal sPath As String, Optional ByVal sContentType As String = Nothing, Optional ByVal sBody As String = Nothing) As String
        Dim oRequest As HttpWebRequest = WebRequest.Create(ConfigurationManager.AppSettings("SiteUrl") & sPath)
        oRequest.CookieContainer = _oCookies
        If sBody IsNot Nothing Then
            oRequest.Method = "POST"
            oRequest.ContentType = sContentType
            Using oWriter As New IO.StreamWriter(oRequest.GetRequestStream())
                oWriter.Write(sBody)
            End Using
        End If
        Using oResponse As WebResponse = oRequest.GetResponse(), oReader As New IO.StreamReader(oResponse.GetResponseStream())
            LastPath = oResponse.ResponseUri.AbsolutePath
            Return oReader.ReadToEnd()
        End Using
    End Function

    Public Sub PostBack(ByVal sTarget As String, Optional ByVal sArgument As String = "")
        Fields("__EVENTTARGET") = sTarget
        Fields("__EVENTARGUMENT") = sArgument
        Load(Request(PagePath, "application/x-www-form-urlencoded",
                     String.Join("&", Fields.Select(Function(oField) Uri.EscapeDataString(oField.Key) & "=" & Uri.EscapeDataString(oField.Value)))))
    End Sub

    ''' <summary>The page method LoadAjax, called as the account box's script calls it.</summary>
    Public Function LoadAjax(ByVal sFilter As String) As String
        Dim oSerializer As New Web.Script.Serialization.JavaScriptSerializer
        Dim sJson As String = oSerializer.Serialize(New With {.paramData = New With {.Type = "Account", .sFilter = sFilter, .CtrlId = "box1"}})
        Return oSerializer.Deserialize(Of Dictionary(Of String, String))(Request(PagePath & "/LoadAjax", "application/json; charset=utf-8", sJson))("d")
    End Function

    Public Function ButtonValue(ByVal sId As String) As String
        Return Attribute(Regex.Match(Html, "<input [^>]*id=""" & sId & """[^>]*>").Value, "value")
    End Function

    ''' <summary>The grid's rows as "serial group: account".</summary>
    Public Function Rows() As String()
        Return Regex.Matches(Html, "<td[^>]*>\s*(\d+)\s*</td><td[^>]*>\s*<span[^>]*>([^<]*)</span>.*?txtAccount[^>]*?value=""([^""]*)""", RegexOptions.Singleline) _
            .Cast(Of Match).Select(Function(m) m.Groups(1).Value & " " & m.Groups(2).Value & ": " & m.Groups(3).Value).ToArray()
    End Function

    ''' <summary>Sets a field of the row of that income group, as typing or choosing an account does.</summary>
    Public Sub SetRowField(ByVal sGroupCode As String, ByVal sField As String, ByVal sValue As String)
        Fields(Fields.First(Function(oField) oField.Key.EndsWith("hdnIncomeGrpCode") AndAlso oField.Value = sGroupCode).Key.Replace("hdnIncomeGrpCode", sField)) = sValue
    End Sub

    Private Sub Load(ByVal sHtml As String)
        Html = sHtml
        Fields.Clear()
        For Each oInput As Match In Regex.Matches(sHtml, "<input [^>]*>")
            If Attribute(oInput.Value, "type") = "hidden" OrElse Attribute(oInput.Value, "type") = "text" Then
                Fields(Attribute(oInput.Value, "name")) = WebUtility.HtmlDecode(Attribute(oInput.Value, "value"))
            End If
        Next
    End Sub

    Private Shared Function Attribute(ByVal sTag As String, ByVal sName As String) As String
        Return Regex.Match(sTag, "\s" & sName & "=""([^""]*)""").Groups(1).Value
    End Function

End Class
