' Provides one mapping row that pairs a target field, shown in Label1, with a source field picked
' in ComboBox1 and, optionally, a related field picked in ComboBoxEdit1. init fills both lists and
' preselects the MappingItem's stored values only when they appear in the lists. Selection changes
' raise FieldChange or FieldRelChange, keyed by the label text, and clicking the picture raises
' HelpRequest with all three values.
Imports MelraRex
Imports DevExpress.XtraEditors

Public Class ucImportaDataField

    Public Event HelpRequest(ByVal TargetField As String, ByVal SourceField As String, ByVal LinkedField As String)
    Public Event FieldChange(ByVal TargetField As String, ByVal SourceField As String)
    Public Event FieldRelChange(ByVal TargetField As String, ByVal SourceField As String)

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object,
                                               ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' An index of -1 means nothing is selected, so no event is raised for it.
        If Me.ComboBox1.SelectedIndex = -1 Then Exit Sub
        RaiseEvent FieldChange(Me.Label1.Text, Me.ComboBox1.SelectedItem)
    End Sub

    Public Sub init(ByRef mf As MappingItem, ByRef ar As String(), ByRef cl As Collection)
        Me.Label1.Text = mf.TargetField
        ' An empty collection hides both the related-field picker and the help picture.
        If cl.Count = 0 Then
            Me.ComboBoxEdit1.Visible = False
            Me.PictureEdit1.Visible = False
        Else
            Me.ComboBoxEdit1.Visible = True
            Me.PictureEdit1.Visible = True
            Me.ComboBoxEdit1.Properties.Items.Clear()
            ' A leading empty entry lets the user choose no related field.
            Me.ComboBoxEdit1.Properties.Items.Add(String.Empty)
            For Each item As String In cl
                Me.ComboBoxEdit1.Properties.Items.Add(item)
            Next
            Dim IsPres As Boolean
            If mf.RelatedField <> String.Empty Then
                ' A stored value that is missing from the list is not selected, and the text is
                ' cleared instead.
                IsPres = Exists(Me.ComboBoxEdit1, mf.RelatedField)
                If IsPres Then
                    Me.ComboBoxEdit1.SelectedItem = mf.RelatedField
                Else
                    Me.ComboBoxEdit1.Text = String.Empty
                End If
            Else
                Me.ComboBoxEdit1.Text = String.Empty
            End If
        End If
        Me.ComboBox1.Properties.Items.Clear()
        ' When ar is Nothing, the source list stays empty after the Clear above.
        If ar Is Nothing Then
            Me.ComboBox1.Text = String.Empty
        Else
            Me.ComboBox1.Properties.Items.Add(String.Empty)
            For i As Integer = 0 To ar.Length - 1
                Me.ComboBox1.Properties.Items.Add(ar(i))
            Next
            Dim isPres As Boolean
            If mf.SourceField <> String.Empty Then
                isPres = Exists(Me.ComboBox1, mf.SourceField)
                If isPres Then
                    Me.ComboBox1.SelectedItem = mf.SourceField
                Else
                    Me.ComboBox1.Text = String.Empty
                End If
            Else
                Me.ComboBox1.Text = String.Empty
            End If
        End If

    End Sub
    ''' <summary>
    ''' Compares each item as a String with "=", stopping at the first match.
    ''' </summary>
    Private Function Exists(ByRef cb As ComboBoxEdit, ByVal str As String) As Boolean

        Dim s As String
        For Each s In cb.Properties.Items
            If s = str Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub ComboBoxEdit1_SelectedIndexChanged(ByVal sender As Object,
                                                   ByVal e As System.EventArgs) Handles ComboBoxEdit1.SelectedIndexChanged
        If Me.ComboBoxEdit1.SelectedIndex = -1 Then Exit Sub
        RaiseEvent FieldRelChange(Me.Label1.Text, Me.ComboBoxEdit1.SelectedItem)
    End Sub

    Private Sub PictureEdit1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureEdit1.Click
        ' Either selection may be Nothing when nothing has been chosen.
        RaiseEvent HelpRequest(Me.Label1.Text, Me.ComboBox1.SelectedItem, Me.ComboBoxEdit1.SelectedItem)
    End Sub
End Class
