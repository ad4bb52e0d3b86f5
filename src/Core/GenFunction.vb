Imports System.IO
Imports System.Web
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>Helpers every screen of the program shares.</summary>
    Public Class GenFunction
        Private Shared ReadOnly LogLock As New Object

        ''' <summary>Sends a browser whose session has no signed-in user to the sign-in page, to come back here.</summary>
        Public Sub CheckSession()
            Dim context = HttpContext.Current
            If Len(context.Session("UserCode")) = 0 Then
                context.Response.Redirect("~/Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl))
            End If
        End Sub

        ''' <summary>Appends the time, the message and the exception to App_Data/ErrorLog.txt.</summary>
        Public Sub AddToLogFile(message As String, ex As Exception, Optional extra1 As String = "", Optional extra2 As String = "")
            Dim folder = HttpContext.Current.Server.MapPath("~/App_Data")
            SyncLock LogLock
                Directory.CreateDirectory(folder)
                File.AppendAllText(Path.Combine(folder, "ErrorLog.txt"), Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & " " & If(ex Is Nothing, "", ex.ToString()) & Environment.NewLine)
            End SyncLock
        End Sub

        ''' <summary>Registers a script on the page; with addScriptTag it runs once the document is ready.</summary>
        Public Sub RunScript(page As Page, script As String, Optional addScriptTag As Boolean = False)
            If addScriptTag Then
                script = "$(document).ready(function() {   " & script & "});"
            End If
            ScriptManager.RegisterClientScriptBlock(page, page.GetType(), Date.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), script, True)
        End Sub
    End Class
End Namespace
