' A filter editor for one yes/no field. init copies a clsField into a checkbox, an operator combo
' (= or <>) and a Yes/No combo. Save and Clear write the controls back into the same clsField, so
' init must run before either.
Option Strict Off
Option Explicit On
Imports MelraRex

Public Class ucBoolField
    Public _FilterField As clsField
    Public Sub init(ByVal mFilterField As clsField)
        _FilterField = mFilterField
        CheckBox1.Text = _FilterField.FieldHeader

        ComboBox1.Properties.Items.Clear()
        ComboBox1.Properties.Items.Add("=")
        ComboBox1.Properties.Items.Add("<>")

        ComboBox2.Properties.Items.Add(DW_GetText("Yes"))
        ComboBox2.Properties.Items.Add(DW_GetText("No"))
        ' The item is matched by its text, so an operator other than "=" or "<>" leaves nothing
        ' selected, and Save then falls back to "=".
        ComboBox1.SelectedItem = _FilterField.OperSymbol
        CheckBox1.Checked = _FilterField.Selected
        ' The value is stored as the strings "True"/"False"; any other value leaves the Yes/No
        ' combo unselected.
        Select Case _FilterField.FirstOperValue
            Case "True"
                ComboBox2.SelectedIndex = 0
            Case "False"
                ComboBox2.SelectedIndex = 1
        End Select

    End Sub

    Public Function Save() As Boolean
        _FilterField.FieldHeader = CheckBox1.Text
        _FilterField.Selected = CheckBox1.Checked
        Select Case ComboBox1.SelectedIndex
            Case 0
                _FilterField.OperSymbol = "="
            Case 1
                _FilterField.OperSymbol = "<>"
            Case Else
                _FilterField.OperSymbol = "="
        End Select
        ' Yes is index 0 and No is index 1, matching the order the items were added in init; no
        ' selection is saved as "False".
        Select Case ComboBox2.SelectedIndex
            Case 0
                _FilterField.FirstOperValue = "True"
            Case 1
                _FilterField.FirstOperValue = "False"
            Case Else
                _FilterField.FirstOperValue = "False"
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Resets to unchecked, "=", No. Only the header, Selected and FirstOperValue are written to
    ''' the field here; OperSymbol changes on the next Save.
    ''' </summary>
    Public Sub Clear()
        _FilterField.FieldHeader = CheckBox1.Text
        CheckBox1.Checked = False
        _FilterField.Selected = CheckBox1.Checked
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 1
        _FilterField.FirstOperValue = "False"
    End Sub
End Class
