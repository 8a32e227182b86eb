Imports System.Configuration
Imports System.Web
Imports System.Web.UI

Namespace Cylaza.Sysatro.CAS.Core

    Public Class GenFunction

        Private Shared ReadOnly _oLogLock As New Object

        ''' <summary>
        ''' Sends a request with nobody signed in to the sign-in address of the setting "LoginUrl".
        ''' </summary>
        Public Sub CheckSession()
            If Len(HttpContext.Current.Session("UserCode")) <= 0 Then
                HttpContext.Current.Response.Redirect(ConfigurationManager.AppSettings("LoginUrl"))
            End If
        End Sub

        ''' <summary>
        ''' Runs the script in the browser when this request comes back, a full postback or a partial
        ''' one. Every call keeps a key of its own, so all of them run in the order they were made,
        ''' whichever bStartup; the ";" keeps scripts that come out in one block apart.
        ''' </summary>
        Public Sub RunScript(ByVal oPage As Page, ByVal sScript As String, ByVal bStartup As Boolean)
            oPage.Items("RunScript") = oPage.Items("RunScript") + 1
            ScriptManager.RegisterStartupScript(oPage, oPage.GetType(), "RunScript" & oPage.Items("RunScript"), sScript & ";", True)
        End Sub

        ''' <summary>
        ''' Appends a dated line to the log file of the setting "LogFile" (relative to the application's folder).
        ''' </summary>
        Public Sub AddToLogFile(ByVal sMessage As String, ByVal oException As Exception, ByVal sUserCode As String, ByVal sPageName As String)
            Dim sPath As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("LogFile"))
            SyncLock _oLogLock
                IO.File.AppendAllText(sPath, Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & sMessage & " " & sUserCode & " " & sPageName _
                                      & If(oException Is Nothing, "", " " & oException.ToString) & vbCrLf)
            End SyncLock
        End Sub

        Public Function GetDateString(ByVal dDate As Date, ByVal sFormat As String) As String
            Return dDate.ToString(sFormat, System.Globalization.CultureInfo.InvariantCulture)
        End Function

    End Class

End Namespace
