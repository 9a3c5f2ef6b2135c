' Lets the user build a date/time format pattern from the current culture's patterns and preview
' it on the current time; OK saves it to AppSettings.DateTimeFormat. strFormat is the state shared
' by the handlers: MakeFormatString rebuilds it on every option change, and btnOk saves whatever
' it last held.
Imports System.Globalization


Public Class frmDateFormat

    Dim dtf As New DateTimeFormatInfo
    Dim strFormat As String

    ''' <summary>
    ''' If no option handler has run yet, strFormat is still Nothing, which ToString treats as the
    ''' general format.
    ''' </summary>
    Private Sub frmDateFormat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblExample.Text = Now.ToString(strFormat)
    End Sub

    ''' <summary>
    ''' The pattern is rebuilt in order: date part, then the optional day-of-week prefix, then the
    ''' time part. With a short date of "M/d/yyyy" and a short time of "h:mm tt", this gives "ddd,
    ''' M/d/yyyy h:mm tt".
    ''' </summary>
    Private Sub MakeFormatString(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbLongDate.CheckedChanged, rbShortDate.CheckedChanged, _
        rbDateNone.CheckedChanged, chkDOW.CheckedChanged, rbLongTime.CheckedChanged, rbShortTime.CheckedChanged, rbTimeNone.CheckedChanged

        If rbLongDate.Checked Then strFormat = CultureInfo.CurrentCulture.DateTimeFormat.LongDatePattern
        If rbShortDate.Checked Then strFormat = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
        If rbDateNone.Checked Then strFormat = ""

        ' With date None this yields "ddd, ", and Trim below drops its trailing space, e.g. "ddd,"
        ' & " " & "HH:mm". The outer Trim drops the space before a time that follows no date.
        If chkDOW.Checked Then strFormat = "ddd, " & strFormat

        If rbLongTime.Checked Then strFormat = Trim(Trim(strFormat) & " " & CultureInfo.CurrentCulture.DateTimeFormat.LongTimePattern)
        If rbShortTime.Checked Then strFormat = Trim(Trim(strFormat) & " " & CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern)

        ' With no date, no day of week and no time, the preview is blanked rather than showing an
        ' empty pattern.
        If strFormat.Trim = "" Then
            lblExample.Text = ""
        Else
            lblExample.Text = strFormat & vbNewLine & Format(Now, strFormat)
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' When no option is chosen, an empty pattern is saved.
        AppSettings.DateTimeFormat = strFormat
    End Sub


    Private Sub frmDateFormat_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        ' The form is dimmed while dragging, and ResizeEnd restores full opacity.
        Me.Opacity = 0.7
    End Sub

    Private Sub frmDateFormat_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Me.Opacity = 1
    End Sub
End Class
