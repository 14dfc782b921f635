Option Strict Off
Option Explicit On
Imports MelraRex

''' <summary>
''' Filter row for a number field. The second value and its label show only for the Between
''' operator.
''' </summary>
Public Class ucNumberField
    ''' <summary>
    ''' The filter field this row edits: init must set it before Save or Clear, which write straight
    ''' back into it.
    ''' </summary>
    Public _FilterField As clsField
    Public Sub init(ByVal mFilterField As clsField)
        _FilterField = mFilterField
        CheckBox1.Text = _FilterField.FieldHeader
        TextBox1.Text = _FilterField.FirstOperValue
        TextBox2.Text = _FilterField.SecondOperValue

        ' Save maps by index, and SetControlsSize treats index 4 as Between.
        ComboBox1.Properties.Items.Clear()
        ComboBox1.Properties.Items.Add("=")
        ComboBox1.Properties.Items.Add(">")
        ComboBox1.Properties.Items.Add("<")
        ComboBox1.Properties.Items.Add("<>")
        ComboBox1.Properties.Items.Add(DW_GetText("Between"))
        ' Between is shown as translated text, so it is selected by index; other symbols match
        ' their list text, and an unknown one leaves no item selected, which Save stores as "=".
        If _FilterField.OperSymbol = "Between" Then
            ComboBox1.SelectedIndex = 4
        Else
            ComboBox1.SelectedItem = _FilterField.OperSymbol
        End If
        CheckBox1.Checked = _FilterField.Selected
        ' Called here too, so the second box's visibility matches the operator even when the
        ' selection did not change.
        SetControlsSize()
    End Sub

    ''' <summary>
    ''' Refuses a value that is not a number, so the search is not run.
    ''' </summary>
    Public Function Save() As Boolean
        ' An empty box passes: "12" and "" is accepted, "1a" is refused; the second box is checked
        ' even while hidden.
        If (TextBox1.Text <> "" And Not IsNumeric(TextBox1.Text)) Or (TextBox2.Text <> "" And Not IsNumeric(TextBox2.Text)) Then
            DevExpress.XtraEditors.XtraMessageBox.Show(frmMain, CheckBox1.Text & ": " & DW_GetText("NumberExpected"), DW_GetText("Warning"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        _FilterField.FieldHeader = CheckBox1.Text
        _FilterField.FirstOperValue = TextBox1.Text
        _FilterField.SecondOperValue = TextBox2.Text
        _FilterField.Selected = CheckBox1.Checked
        ' Index 0, or -1 when nothing is selected, falls to Case Else and gives "=".
        Select Case ComboBox1.SelectedIndex
            Case 1
                _FilterField.OperSymbol = ">"
            Case 2
                _FilterField.OperSymbol = "<"
            Case 3
                _FilterField.OperSymbol = "<>"
            Case 4
                ' Stored untranslated, whatever text the list shows.
                _FilterField.OperSymbol = "Between"
            Case Else
                _FilterField.OperSymbol = "="
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Unlike Save, this writes the emptied values into the field without any check, keeping only
    ''' the header.
    ''' </summary>
    Public Sub Clear()
        _FilterField.FieldHeader = CheckBox1.Text
        TextBox1.Text = ""
        _FilterField.FirstOperValue = TextBox1.Text
        TextBox2.Text = ""
        _FilterField.SecondOperValue = TextBox2.Text
        CheckBox1.Checked = False
        _FilterField.Selected = CheckBox1.Checked
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub SetControlsSize()
        ' Only visibility changes: a hidden second box keeps its text, and Save still stores it as
        ' SecondOperValue.
        TextBox2.Visible = (ComboBox1.SelectedIndex = 4)
        Label1.Visible = TextBox2.Visible
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        SetControlsSize()
    End Sub
End Class
