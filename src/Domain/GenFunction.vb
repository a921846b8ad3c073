Imports System.Globalization
Imports System.IO

Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>Helpers the page uses everywhere: client scripts, dates and the log file.</summary>
    Public Class GenFunction

        Private Shared ReadOnly LogLock As New Object

        ''' <summary>
        ''' Registers the script on the page as the page's own RunScript does. addScriptTag wraps it
        ''' in a jQuery document-ready handler; each call gets its own key so none is dropped.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal addScriptTag As Boolean)
            If addScriptTag = True Then
                script = "$(document).ready(function() {   " + script + "});"
            End If
            ScriptManager.RegisterClientScriptBlock(page, page.GetType(), System.DateTime.Now.ToString("yyyyMMddHHmmss") + CStr(Rnd(1500)), script, True)
        End Sub

        ''' <summary>
        ''' Parses the text with the format (invariant culture); "-" counts as "/" and one-digit day
        ''' or month parts are padded. False when the text does not parse.
        ''' </summary>
        Public Function ConvertToDate(ByVal sDate As String, ByRef dReturnDate As DateTime, ByVal sDateFormat As String) As Boolean
            Try
                Dim aParts() As String = sDate.Replace("-", "/").Split("/"c)
                sDate = aParts(0).PadLeft(2, "0"c) & "/" & aParts(1).PadLeft(2, "0"c) & "/" & aParts(2)
                Return Date.TryParseExact(sDate, sDateFormat, CultureInfo.InvariantCulture, DateTimeStyles.AdjustToUniversal, dReturnDate)
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Formats a date, or a date in text, with the format (invariant culture).</summary>
        Public Function GetDateString(ByVal value As Object, ByVal format As String) As String
            Return CDate(value).ToString(format, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Appends one line to the file named by the appSetting "LogFile" (relative to the
        ''' application's folder). Never throws.
        ''' </summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal extra1 As String, ByVal extra2 As String)
            Try
                Dim logPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, System.Configuration.ConfigurationManager.AppSettings("LogFile"))
                Directory.CreateDirectory(Path.GetDirectoryName(logPath))
                Dim line As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " | " & message
                For Each part In {extra1, extra2, If(ex Is Nothing, "", ex.ToString())}
                    If Not String.IsNullOrEmpty(part) Then line &= " | " & part.Replace(vbCr, "").Replace(vbLf, " ")
                Next
                SyncLock LogLock
                    File.AppendAllText(logPath, line & Environment.NewLine)
                End SyncLock
            Catch
            End Try
        End Sub

    End Class

End Namespace
