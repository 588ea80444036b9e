Namespace Cylaza.Mediware.CAS.Core
    Public Class GenFunction
        ''' <summary>Stand-in for the hospital's sign-in check, which is not rebuilt here: it lets every request through.</summary>
        Public Sub CheckSession()
        End Sub

        ''' <summary>
        ''' TryParseExact writes its out value even on failure, so unparsable or null text sets the
        ''' caller's date to Date.MinValue. The success flag is not passed back.
        ''' </summary>
        Public Sub ConvertToDate(ByVal text As String, ByRef value As Date, ByVal format As String)
            Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, value)
        End Sub

        Public Function GetDateString(ByVal value As Date, ByVal format As String) As String
            ' The invariant culture keeps separators and month names independent of the server's
            ' culture; PrintPreview passes "dd/MM/yyyy".
            Return value.ToString(format, CultureInfo.InvariantCulture)
        End Function

        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal addScriptTags As Boolean)
            ' The key "RunScript" is fixed per page type, so a second call in the same request
            ' with the same page type is not registered again.
            ScriptManager.RegisterStartupScript(page, page.GetType(), "RunScript", script, addScriptTags)
        End Sub

        ''' <summary>Appends the message and the exception to App_Data/ErrorLog.txt.</summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal source As String, ByVal user As String)
            ' The path is resolved under the application root. Each call appends one
            ' sortable-timestamped line, then the exception's full text.
            File.AppendAllText(HostingEnvironment.MapPath("~/App_Data/ErrorLog.txt"),
                               Date.Now.ToString("s") & " " & message & " " & source & " " & user & vbCrLf & ex.ToString() & vbCrLf)
        End Sub
    End Class
End Namespace
