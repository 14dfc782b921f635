Option Strict Off
Option Explicit On
Imports MelraRex

''' <summary>
''' Filter row for a text field: tick it to use it, pick the operator, then type the value.
''' </summary>
Public Class ucStringField
    Public _FilterField As clsField
    Public Sub init(ByVal mFilterField As clsField)
        _FilterField = mFilterField
        CheckBox1.Text = _FilterField.FieldHeader
        TextBox1.Text = _FilterField.FirstOperValue

        ' Save maps the operators by index, so this order must hold.
        ComboBox1.Properties.Items.Clear()
        ComboBox1.Properties.Items.Add("=")
        ComboBox1.Properties.Items.Add("<>")
        ComboBox1.Properties.Items.Add("Like")
        ComboBox1.SelectedItem = _FilterField.OperSymbol
        CheckBox1.Checked = _FilterField.Selected
    End Sub

    Public Function Save() As Boolean
        _FilterField.FieldHeader = CheckBox1.Text
        _FilterField.FirstOperValue = TextBox1.Text
        _FilterField.Selected = CheckBox1.Checked
        Select Case ComboBox1.SelectedIndex
            Case 1
                _FilterField.OperSymbol = "<>"
            Case 2
                _FilterField.OperSymbol = "Like"
            Case Else
                _FilterField.OperSymbol = "="
        End Select
        Return True
    End Function

    Public Sub Clear()
        _FilterField.FieldHeader = CheckBox1.Text
        TextBox1.Text = ""
        _FilterField.FirstOperValue = TextBox1.Text
        CheckBox1.Checked = False
        _FilterField.Selected = CheckBox1.Checked
        ComboBox1.SelectedIndex = 0
    End Sub
End Class
