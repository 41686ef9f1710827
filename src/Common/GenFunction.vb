Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web.Hosting

Namespace Cylaza.Mediware.CAS.Common.Collections
    ''' <summary>
    ''' Helper methods used by the pages: startup script registration, exact-format date conversion
    ''' with the invariant culture, and appending lines to a log file.
    ''' </summary>
    Public Class GenFunction

        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal addScriptTags As Boolean)
            ' The script text is both the key and the content, so the same script registered twice
            ' on one page is emitted only once.
            ScriptManager.RegisterStartupScript(page, page.GetType(), script, script, addScriptTags)
        End Sub

        Public Function ConvertToDate(ByVal text As String, ByRef result As Date, ByVal format As String) As Boolean
            ' The text must match the format exactly. On failure this returns False and result is
            ' left as Date.MinValue.
            Return Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
        End Function

        Public Function GetDateString(ByVal value As Date, ByVal format As String) As String
            Return value.ToString(format, CultureInfo.InvariantCulture)
        End Function

        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal detail1 As String, ByVal detail2 As String)
            ' The LogFile setting holds a virtual path, which MapPath turns into a disk path.
            Dim path As String = HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile"))
            Directory.CreateDirectory(System.IO.Path.GetDirectoryName(path))
            ' Each call appends one line of timestamp | message | exception | detail1 | detail2.
            ' ex must not be Nothing, because its ToString fills the third field.
            File.AppendAllText(path, String.Join(" | ", Date.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture), message, ex.ToString(), detail1, detail2) & Environment.NewLine)
        End Sub

    End Class
End Namespace
