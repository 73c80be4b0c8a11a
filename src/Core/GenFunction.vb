Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>Helpers the pages share.</summary>
    Public Class GenFunction

        Private Shared _scriptCount As Integer

        ''' <summary>
        ''' Registers the script with the ScriptManager, so it runs after full and partial postbacks.
        ''' atStartup True runs it once the page's controls exist; False runs it where the form starts.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal atStartup As Boolean)
            Dim key As String = "GenFunction" & Threading.Interlocked.Increment(_scriptCount)
            If atStartup Then
                ScriptManager.RegisterStartupScript(page, page.GetType(), key, script, True)
            Else
                ScriptManager.RegisterClientScriptBlock(page, page.GetType(), key, script, True)
            End If
        End Sub

        ''' <summary>
        ''' Parses value exactly in format into result; a Date passes as it is. Where the value does not
        ''' parse, result keeps the date it had.
        ''' </summary>
        Public Sub ConvertToDate(ByVal value As Object, ByRef result As Date, ByVal format As String)
            If TypeOf value Is Date Then
                result = CDate(value)
                Return
            End If
            Dim parsed As Date
            If Date.TryParseExact(Convert.ToString(value).Trim(), format, CultureInfo.CurrentCulture, DateTimeStyles.None, parsed) Then
                result = parsed
            End If
        End Sub

        Public Function GetClientIPAddress() As String
            Return HttpContext.Current.Request.UserHostAddress
        End Function

        ''' <summary>Appends a line to the application's log file, App_Data/ErrorLog.txt under the application's folder.</summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userCode As String, ByVal screen As String)
            Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data")
            Directory.CreateDirectory(folder)
            File.AppendAllText(Path.Combine(folder, "ErrorLog.txt"),
                String.Format("{0:yyyy-MM-dd HH:mm:ss} {1} {2} {3} {4}{5}", Date.Now, message, userCode, screen, ex, Environment.NewLine))
        End Sub

    End Class

End Namespace
