Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Helpers the front desk pages share: client scripts, date parsing and the error log.
    ''' </summary>
    Public Class GenFunction

        ''' <summary>
        ''' Registers a script that runs in the browser once the page's elements exist, on a full
        ''' load and on an UpdatePanel's async postback alike. Each call gets a key of its own, so
        ''' no call is skipped as a repeat, and a line of its own, so a script without a closing
        ''' semicolon cannot run into the next. With bOnReady True the script waits for the
        ''' document ready event as well.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal sScript As String, ByVal bOnReady As Boolean)
            If bOnReady Then sScript = "$(function () { " & sScript & " });"
            ScriptManager.RegisterStartupScript(page, page.GetType(), Guid.NewGuid().ToString(), sScript & vbCrLf, True)
        End Sub

        ''' <summary>
        ''' Parses sDate in sFormat into dtValue and tells whether it could.
        ''' </summary>
        Public Function ConvertToDate(ByVal sDate As String, ByRef dtValue As Date, ByVal sFormat As String) As Boolean
            Return Date.TryParseExact(sDate.Trim, sFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, dtValue)
        End Function

        ''' <summary>
        ''' Appends an entry to Logs\ErrorLog.txt under the site root.
        ''' </summary>
        Public Sub AddToLogFile(ByVal sMessage As String, ByVal ex As Exception, ByVal sUserName As String, ByVal sModule As String)
            Dim sFolder As String = Path.Combine(HttpRuntime.AppDomainAppPath, "Logs")
            Directory.CreateDirectory(sFolder)
            File.AppendAllText(Path.Combine(sFolder, "ErrorLog.txt"), Date.Now.ToString("dd/MM/yyyy HH:mm:ss") & " " & sUserName & " " & sModule & " " & sMessage & Environment.NewLine & ex.ToString() & Environment.NewLine)
        End Sub

    End Class

End Namespace
