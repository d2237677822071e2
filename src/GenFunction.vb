Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.Hosting
Imports System.Web.UI

''' <summary>The page's general functions: the sign-in check, startup scripts, the error log and dates.</summary>
Public Class GenFunction
    Private Const SignInPage As String = "~/Login.aspx"

    ''' <summary>Sends a user who has not signed in (no HoCode in the session) to sign in, to come back to this page.</summary>
    Public Sub CheckSession()
        Dim context As HttpContext = HttpContext.Current
        If Trim(context.Session("HoCode")) = "" Then
            context.Response.Redirect(SignInPage & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl))
        End If
    End Sub

    ''' <summary>Runs the script in the browser once the page, or its async postback, has loaded.</summary>
    Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal addScriptTags As Boolean)
        ' startup scripts may be joined with nothing between them: end each one as a statement of its own
        If addScriptTags Then script = script.TrimEnd(";"c) & ";" & vbCrLf
        ScriptManager.RegisterStartupScript(page, page.GetType(), Guid.NewGuid().ToString(), script, addScriptTags)
    End Sub

    ''' <summary>Appends one line to the error log named by the ErrorLogPath setting.</summary>
    Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal text1 As String, ByVal text2 As String)
        Dim line As String = String.Join(" | ", Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture), message, ex.ToString(), text1, text2)
        File.AppendAllText(HostingEnvironment.MapPath(ConfigurationManager.AppSettings("ErrorLogPath")), line.Replace(vbCr, "").Replace(vbLf, " ") & vbCrLf)
    End Sub

    ''' <summary>Reads the value in exactly the given format, whatever the culture; says whether it could.</summary>
    Public Function ConvertToDate(ByVal value As String, ByRef result As Date, ByVal format As String) As Boolean
        Return Date.TryParseExact(Trim(value), format, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
    End Function

    Public Function GetDateString(ByVal value As Date, ByVal format As String) As String
        Return value.ToString(format, CultureInfo.InvariantCulture)
    End Function
End Class
