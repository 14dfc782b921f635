' A filter editor for one date field. It offers the operators =, >, <, <> and Between, with a
' second date picker shown only for Between. init loads a clsField's texts into the controls
' through StringToDate. Save writes them back through DateToString, so stored dates follow the
' current culture's short date pattern. Clear resets both the controls and the field. Changing the
' operator shows or hides the second picker through SetControlsSize.
Option Strict Off
Option Explicit On
Imports MelraRex
Imports System.Globalization

Public Class ucDateField
    Public _FilterField As clsField
    Public Sub init(ByVal mFilterField As clsField)
        _FilterField = mFilterField
        CheckBox1.Text = _FilterField.FieldHeader
        ' A value that fails to parse is silently ignored here, so both pickers keep their
        ' previous values.
        Try
            DateTimePicker1.EditValue = StringToDate(_FilterField.FirstOperValue)
            DateTimePicker2.EditValue = StringToDate(_FilterField.SecondOperValue)
        Catch ex As Exception

        End Try

        ComboBox1.Properties.Items.Clear()
        ComboBox1.Properties.Items.Add("=")
        ComboBox1.Properties.Items.Add(">")
        ComboBox1.Properties.Items.Add("<")
        ComboBox1.Properties.Items.Add("<>")
        ' The last entry is translated display text, so Between is chosen by index 4 and not by
        ' its text.
        ComboBox1.Properties.Items.Add(DW_GetText("Between"))
        If _FilterField.OperSymbol = "Between" Then
            ComboBox1.SelectedIndex = 4
        Else
            ComboBox1.SelectedItem = _FilterField.OperSymbol
        End If
        CheckBox1.Checked = _FilterField.Selected
        ' Called here so the second picker's visibility matches the loaded operator even if
        ' setting the selection did not change the index.
        SetControlsSize()

    End Sub

    ''' <summary>
    ''' Reads text in the form DateToString writes. The parts split on the date separators are matched
    ''' to the current short date pattern, so dd/MM/yyyy takes day from part 0, month from part 1 and
    ''' year from part 2. Parts are recognised by their first letter (y, M or d); any other form leaves
    ''' a part at 0 and New Date throws.
    ''' </summary>
    Public Function StringToDate(ByVal sdate As String) As Date

        If sdate = "" Then
            StringToDate = ""
            Exit Function
        End If
        Dim mFmt As DateTimeFormatInfo = DateTimeFormatInfo.CurrentInfo
        ' Besides the culture's own separator, "/", ".", "-" and space are also accepted, so text
        ' written under a slightly different separator still splits into three parts.
        Dim mSeps() As Char = (mFmt.DateSeparator & "/.- ").ToCharArray()
        Dim myDate() As String = sdate.Split(mSeps, StringSplitOptions.RemoveEmptyEntries)
        Dim myPattern() As String = mFmt.ShortDatePattern.Split(mSeps, StringSplitOptions.RemoveEmptyEntries)
        Dim myDay As String
        Dim myMonth As String
        Dim myYear As String

        ' Exactly three parts are expected in both the text and the pattern; fewer raises an index
        ' error.
        For i As Integer = 0 To 2
            Select Case myPattern(i).Substring(0, 1)
                Case "y"
                    myYear = myDate(i)
                Case "M"
                    myMonth = myDate(i)
                Case "d"
                    myDay = myDate(i)
            End Select
        Next
        StringToDate = New Date(CInt(myYear), CInt(myMonth), CInt(myDay))

    End Function

    ''' <summary>
    ''' Format "d" gives the current culture's short date, the same pattern StringToDate reads back,
    ''' so the two round-trip.
    ''' </summary>
    Public Function DateToString(ByVal sdate As Date) As String

        If Strings.LCase(sdate.GetType.Name) = "dbnull" Then
            DateToString = ""
            Exit Function
        End If

        Return Format(sdate, "d")
    End Function

    Public Function Save() As Boolean
        _FilterField.FieldHeader = CheckBox1.Text
        ' An empty picker is stored as "" and not as a date.
        If DateTimePicker1.Text <> "" Then
            _FilterField.FirstOperValue = DateToString(CDate(DateTimePicker1.EditValue))
        Else
            _FilterField.FirstOperValue = ""

        End If
        ' The second date is saved whatever the operator is, so a non-Between filter can still
        ' carry a SecondOperValue.
        If DateTimePicker2.Text <> "" Then
            _FilterField.SecondOperValue = DateToString(CDate(DateTimePicker2.EditValue))
        Else
            _FilterField.SecondOperValue = ""

        End If
        _FilterField.Selected = CheckBox1.Checked
        Select Case ComboBox1.SelectedIndex
            Case 0
                _FilterField.OperSymbol = "="
            Case 1
                _FilterField.OperSymbol = ">"
            Case 2
                _FilterField.OperSymbol = "<"
            Case 3
                _FilterField.OperSymbol = "<>"
            Case 4
                ' Stored as the untranslated word "Between", which is what init tests for when
                ' reloading.
                _FilterField.OperSymbol = "Between"
            Case Else
                _FilterField.OperSymbol = "="
        End Select
        Return True
    End Function

    Public Sub Clear()
        _FilterField.FieldHeader = CheckBox1.Text
        DateTimePicker1.Text = ""
        _FilterField.FirstOperValue = DateTimePicker1.Text
        DateTimePicker2.Text = ""
        _FilterField.SecondOperValue = DateTimePicker2.Text
        CheckBox1.Checked = False
        _FilterField.Selected = CheckBox1.Checked
        ' Setting index 0 raises SelectedIndexChanged when the index actually changes, which hides
        ' the second picker again.
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub SetControlsSize()
        ' Index 4 is Between, the only operator that needs a second date and its label.
        If ComboBox1.SelectedIndex = 4 Then
            DateTimePicker2.Visible = True
            Label1.Visible = True
        Else
            DateTimePicker2.Visible = False
            Label1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Keeps the second picker's visibility in step with the operator the user picks.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        SetControlsSize()
    End Sub
End Class
