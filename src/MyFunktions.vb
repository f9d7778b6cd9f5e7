''' <summary>
''' Validates required Windows Forms input and computes calendar period boundaries for reports. Each
''' Check function returns True when the control passes; otherwise it shows a German message box,
''' sometimes focuses or selects the control, and falls through to the implicit Boolean default of
''' False. FirstDayOf and LastDayOf share the same period names and are meant to be called as a pair
''' to get the start and end date of one range. DatumSQL turns a value into a date literal enclosed
''' in # characters, and CheckDoppelterEintrag counts the rows a query returns through
''' MySQLFunctions.
''' </summary>
Public Class MyFunktions

    ''' <summary>
    ''' A laenge of 0 means no length limit. Both failure paths, empty text and text longer than
    ''' laenge, focus the box and select its text so the user can retype at once.
    ''' </summary>
    Public Function CheckPflichtTextBox(ByVal tb As TextBox, ByVal answer As String, Optional ByVal laenge As Integer = 0) As Boolean
        If tb.Text.Length > 0 Then
            If laenge > 0 Then
                If tb.Text.Length > laenge Then
                    MessageBox.Show("Maximale Zeichenlänge von  " & laenge & " überschritten!", "Fehlende Eingabe")
                    tb.Focus()
                    tb.SelectAll()
                Else
                    Return True
                End If
            Else
                Return True
            End If
        Else
            MessageBox.Show("Bitte " & answer & " ausfüllen!", "Fehlende Eingabe")
            tb.Focus()
            tb.SelectAll()
        End If
    End Function
    ''' <summary>
    ''' Unlike the length check, this does not call Focus. It only selects the text, so focus stays
    ''' wherever it was.
    ''' </summary>
    Public Function CheckPflichtTextBoxZahl(ByVal tb As TextBox, ByVal answer As String) As Boolean
        If IsNumeric(tb.Text) Then
            Return True
        Else
            MessageBox.Show("Bitte " & answer & " als Zahl eingeben!", "Falsche Eingabe")
            tb.SelectAll()
        End If
    End Function
    Public Function CheckPflichtTextBoxZahlenbereich(ByVal tb As TextBox, ByVal answer As String, ByVal min As Single, ByVal max As Single) As Boolean
        If tb.Text >= min And tb.Text <= max Then
            Return True
        Else
            MessageBox.Show("Bitte " & answer & " im Bereich " & min.ToString & " und " & max.ToString & " eingeben!", "Falsche Eingabe")
            tb.SelectAll()
        End If
    End Function
    Public Function CheckPflichtComboBox(ByVal combo As ComboBox, ByVal answer As String) As Boolean
        If combo.SelectedIndex >= 0 Then
            Return True
        Else
            MessageBox.Show("Bitte " & answer & " auswählen!", "Fehlende Eingabe")
            combo.Focus()
        End If
    End Function
    ''' <summary>
    ''' Checks the displayed text, not SelectedIndex, so typed text that is not a list item still
    ''' passes.
    ''' </summary>
    Public Function CheckPflichtComboBoxText(ByVal combo As ComboBox, ByVal answer As String) As Boolean
        If combo.Text <> "" Then
            Return True
        Else
            MessageBox.Show("Bitte " & answer & " auswählen!", "Fehlende Eingabe")
            combo.Focus()
        End If
    End Function
    Public Function CheckPflichtListBoxSingleSelect(ByVal list As ListBox, ByVal answer As String) As Boolean
        Dim selected As Boolean
        ' Stops at the first selected item. On an empty list the loop never runs, selected keeps
        ' its default of False, and the message is shown.
        For i = 0 To list.Items.Count - 1
            selected = list.GetSelected(i)
            If selected = True Then Exit For
        Next
        If selected = True Then
            Return True
        Else
            MessageBox.Show("Bitte " & answer & " auswählen!", "Fehlende Eingabe")
            list.Focus()
        End If
    End Function
    Public Sub ReplaceZahlText(ByVal tb As TextBox)
        Dim str As String
        str = tb.Text
        ' Every dot becomes a comma, for example "3.5" becomes "3,5".
        str = Replace(str, ".", ",")
        tb.Text = str
    End Sub
    ''' <summary>
    ''' Returns the number of rows SelectData yields for the query, loaded into a table named "tmp".
    ''' Zero means no matching row.
    ''' </summary>
    Public Function CheckDoppelterEintrag(ByVal sql As String) As Long
        Dim my As New MySQLFunctions
        Dim datatable As DataTable
        datatable = my.SelectData(sql, "tmp")
        Return datatable.Rows.Count
    End Function
    Public Function FirstDayOf(ByVal einheit As String, ByVal vdatum As Date) As Date
        Dim tag As Integer
        Dim Datum As Date
        Datum = vdatum
        ' With Monday as the first day, Weekday runs from 1 for Monday to 7 for Sunday. For a
        ' Wednesday it gives 3, so tag becomes -2, which is the step back to Monday.
        tag = Weekday(Datum, FirstDayOfWeek.Monday)
        tag = 1 - tag
        Select Case einheit
            Case "aktuelle Woche"
                Datum = DateAdd(DateInterval.Day, tag, Datum)
            Case "Vorwoche"
                ' The weekday offset was taken from the original date. Moving back exactly seven
                ' days keeps the same weekday, so the offset still lands on Monday.
                Datum = DateAdd(DateInterval.Day, -7, Datum)
                Datum = DateAdd(DateInterval.Day, tag, Datum)
            Case "aktuelles Monat"
                ' Day 0 of a month is the last day of the month before. For 17 May 2023,
                ' DateSerial(2023, 5, 0) is 30 April, and one day later is 1 May.
                Datum = DateAdd(DateInterval.Day, 1, DateSerial(Year(Datum), Month(Datum), 0))
            Case "Vormonat"
                Datum = DateAdd(DateInterval.Month, -1, Datum)
                Datum = DateAdd(DateInterval.Day, 1, DateSerial(Year(Datum), Month(Datum), 0))
            Case "aktuelles Quartal"
                ' DatePart returns quarters 1 to 4, so subtracting 1 maps them to cases 0 to 3.
                Select Case DatePart(DateInterval.Quarter, Datum, FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays) - 1
                    Case 0
                        Datum = DateSerial(Year(Datum), 1, 1)
                    Case 1
                        Datum = DateSerial(Year(Datum), 4, 1)
                    Case 2
                        Datum = DateSerial(Year(Datum), 7, 1)
                    Case 3
                        Datum = DateSerial(Year(Datum), 10, 1)
                End Select
            Case "Vorquartal"
                ' Stepping back one quarter can cross the year. From 15 Jan 2024 it gives 15 Oct
                ' 2023, which is quarter 4, so the result is 1 Oct 2023.
                Datum = DateAdd(DateInterval.Quarter, -1, Datum)
                Select Case DatePart(DateInterval.Quarter, Datum, FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays) - 1
                    Case 0
                        Datum = DateSerial(Year(Datum), 1, 1)
                    Case 1
                        Datum = DateSerial(Year(Datum), 4, 1)
                    Case 2
                        Datum = DateSerial(Year(Datum), 7, 1)
                    Case 3
                        Datum = DateSerial(Year(Datum), 10, 1)
                End Select
            Case "aktuelles Jahr"
                Datum = DateSerial(Year(Datum), 1, 1)
            Case "Vorjahr"
                Datum = DateSerial(Year(DateAdd(DateInterval.Year, -1, Datum)), 1, 1)
        End Select
        Return Datum
    End Function
    Public Function LastDayOf(ByVal einheit As String, ByVal vdatum As Date) As Date
        Dim tag As Integer
        Dim Datum As Date
        Datum = vdatum
        ' Days left until Sunday. For a Wednesday (3) this is 4.
        tag = 7 - Weekday(Datum, FirstDayOfWeek.Monday)
        Select Case einheit
            Case "aktuelle Woche"
                Datum = DateAdd(DateInterval.Day, tag, Datum)
            Case "Vorwoche"
                Datum = DateAdd(DateInterval.Day, -7, Datum)
                Datum = DateAdd(DateInterval.Day, tag, Datum)
            Case "aktuelles Monat"
                ' Day -1 of the next month is two days before its first day, and adding one day
                ' gives the month's last day. For 17 May 2023, DateSerial(2023, 6, -1) is 30 May,
                ' so the result is 31 May.
                Datum = DateAdd(DateInterval.Day, 1, DateSerial(Year(DateAdd(DateInterval.Month, 1, Datum)), Month(DateAdd(DateInterval.Month, 1, Datum)), -1))
            Case "Vormonat"
                Datum = DateAdd(DateInterval.Month, -1, Datum)
                Datum = DateAdd(DateInterval.Day, 1, DateSerial(Year(DateAdd(DateInterval.Month, 1, Datum)), Month(DateAdd(DateInterval.Month, 1, Datum)), -1))
            Case "aktuelles Quartal"
                Select Case DatePart(DateInterval.Quarter, Datum, FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays) - 1
                    Case 0
                        Datum = DateSerial(Year(Datum), 3, 31)
                    Case 1
                        Datum = DateSerial(Year(Datum), 6, 30)
                    Case 2
                        Datum = DateSerial(Year(Datum), 9, 30)
                    Case 3
                        Datum = DateSerial(Year(Datum), 12, 31)
                End Select
            Case "Vorquartal"
                Datum = DateAdd(DateInterval.Quarter, -1, Datum)
                Select Case DatePart(DateInterval.Quarter, Datum, FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays) - 1
                    Case 0
                        Datum = DateSerial(Year(Datum), 3, 31)
                    Case 1
                        Datum = DateSerial(Year(Datum), 6, 30)
                    Case 2
                        Datum = DateSerial(Year(Datum), 9, 30)
                    Case 3
                        Datum = DateSerial(Year(Datum), 12, 31)
                End Select
            Case "aktuelles Jahr"
                Datum = DateSerial(Year(Datum), 12, 31)
            Case "Vorjahr"
                Datum = DateSerial(Year(DateAdd(DateInterval.Year, -1, Datum)), 12, 31)
        End Select
        Return Datum
    End Function

    Public Function DatumSQL(ByVal vardatum As Object) As String
        ' Today's date is the fallback, so a value that is not a date still yields a well-formed
        ' literal. The backslashes make # and / literal characters, giving text like #05/17/2023#.
        Dim strdatum As String = Format(Today, "\#MM\/dd\/yyyy\#")
        If IsDate(vardatum) Then
            strdatum = Format(CDate(vardatum), "\#MM\/dd\/yyyy\#")
        End If
        Return strdatum
    End Function

End Class
