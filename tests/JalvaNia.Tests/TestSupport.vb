Imports System.Reflection
Imports System.Windows.Forms
Imports MelraRex
Imports JalvaNia

''' <summary>
''' What the designer's tests share: the main window as the program starts it, calls of the
''' handlers its buttons are wired to, the answering of the dialogs that open on the way from a
''' timer, the fields of a table and the loading of a saved project.
''' </summary>
Friend Module TestSupport

    ''' <summary>
    ''' The test host's folder, which stands for the program's.
    ''' </summary>
    Friend ReadOnly Home As String = AppDomain.CurrentDomain.BaseDirectory

    Friend Function CallPrivate(ByVal obj As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Dim m As MethodInfo = obj.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Try
            Return m.Invoke(obj, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>
    ''' Runs the main window's handler of a button, as a click on the button does.
    ''' </summary>
    Friend Sub Click(ByVal f As frmMain, ByVal handler As String)
        CallPrivate(f, handler, f, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' A main window on the start page, its forms and controls made as the program makes them.
    ''' </summary>
    Friend Function NewMainWindow() As frmMain
        Dim f As New frmMain
        f.CreateControl()
        CallPrivate(f, "Init_Forms_and_Controls")
        CallPrivate(f, "Attach", f.ucApp)
        Return f
    End Function

    ''' <summary>
    ''' Runs action; each modal form that opens meanwhile is passed to answer once it is shown,
    ''' and message boxes are closed with boxResult. With formsShownAgainAreNew, a form that is
    ''' hidden and shown again (the designer reuses default instances) is answered again. Returns
    ''' the texts of the message boxes.
    ''' </summary>
    Friend Function AnswerDialogsWhile(ByVal action As Action, ByVal answer As Action(Of Form), ByVal boxResult As DialogResult,
                                       ByVal formsShownAgainAreNew As Boolean) As List(Of String)
        Dim seen As New List(Of Form), boxes As New List(Of String)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If frm.Modal AndAlso frm.Visible AndAlso Not seen.Contains(frm) Then
                                       seen.Add(frm)
                                       If formsShownAgainAreNew Then
                                           Dim hidden As EventHandler = Nothing
                                           hidden = Sub()
                                                        seen.Remove(frm)
                                                        RemoveHandler frm.VisibleChanged, hidden
                                                    End Sub
                                           AddHandler frm.VisibleChanged, hidden
                                       End If
                                       If frm.GetType().Name = "MessageBoxForm" Then
                                           boxes.Add(String.Join(" ", frm.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                                           frm.DialogResult = boxResult
                                       ElseIf answer IsNot Nothing Then
                                           answer(frm)
                                       End If
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return boxes
    End Function

    Friend Function AddField(ByVal tbl As clsTable, ByVal fld As BoundField, ByVal name As String, ByVal typ As String) As BoundField
        fld.DataField = name
        fld.HeaderText = name
        fld.DataType = typ
        tbl.Fields.Add(fld)
        Return fld
    End Function

    Friend Function NewField(ByVal tbl As String, ByVal fld As String) As clsField
        Dim f As New clsField
        f.TableName = tbl
        f.FieldName = fld
        Return f
    End Function

    ''' <summary>
    ''' A project loaded from its file, as the program opens one from its folder.
    ''' </summary>
    Friend Function LoadProjectFile(ByVal file As String) As clsProject
        Dim loaded As New clsProject
        loaded.ApplicationStartupPath = Home
        Assert.True(loaded.Load(file))
        Return loaded
    End Function
End Module
