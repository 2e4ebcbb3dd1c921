Imports System.Web
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>The lab portal's shared page helpers.</summary>
    Public Class GenFunction

        ''' <summary>Without a lab-portal session, sends the browser to sign-in, which brings it back here.</summary>
        Public Sub CheckLPSession()
            RequireSession("LPRHCode")
        End Sub

        ''' <summary>Without a signed-in user, sends the browser to sign-in, which brings it back here.</summary>
        Public Sub CheckSession()
            RequireSession("UserCode")
        End Sub

        Private Sub RequireSession(ByVal key As String)
            Dim context As HttpContext = HttpContext.Current
            If context.Session Is Nothing OrElse context.Session(key) Is Nothing Then
                context.Response.Redirect(VirtualPathUtility.ToAbsolute(System.Configuration.ConfigurationManager.AppSettings("SignInUrl")) &
                    "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl))
            End If
        End Sub

        ''' <summary>Runs the script in the browser after this response, full or partial postback alike;
        ''' afterLoad waits for the document to be ready.</summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal afterLoad As Boolean)
            If afterLoad Then script = "$(function () { " & script & " });"
            ScriptManager.RegisterStartupScript(page, page.GetType(), Guid.NewGuid().ToString, script, True)
        End Sub

        ''' <summary>Sets value to the text read exactly in the format; leaves it when the text does not fit.</summary>
        Public Sub ConvertToDate(ByVal text As String, ByRef value As Date, ByVal format As String)
            Dim parsed As Date
            If Date.TryParseExact(If(text, "").Trim, format, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, parsed) Then
                value = parsed
            End If
        End Sub

        Public Function GetDateString(ByVal value As Date, ByVal format As String) As String
            Return value.ToString(format, System.Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Appends the time, message and exception to the log file (appSetting LogFolder, under the application's folder); never throws.</summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal source As String, ByVal detail As String)
            Try
                Dim folder As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, System.Configuration.ConfigurationManager.AppSettings("LogFolder"))
                IO.Directory.CreateDirectory(folder)
                IO.File.AppendAllText(IO.Path.Combine(folder, "LabPortal.log"),
                    Date.Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & " " & message & " " & source & " " & detail & vbLf & If(ex Is Nothing, "", ex.ToString & vbLf))
            Catch
            End Try
        End Sub

        ''' <summary>The client's address: X-Forwarded-For first, else the request's host address.</summary>
        Public Function GetClientIPAddress() As String
            Dim request As HttpRequest = HttpContext.Current.Request
            Dim forwarded As String = request.Headers("X-Forwarded-For")
            If Not String.IsNullOrEmpty(forwarded) Then Return forwarded.Split(","c)(0).Trim
            Return request.UserHostAddress
        End Function

    End Class

End Namespace
