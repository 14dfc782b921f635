''' <summary>
''' Passes every window message to the base Panel except two specific ones, which reach it only
''' while Afficher is True.
''' </summary>
Public Class QAPanel
    Inherits Panel

    Public Afficher As Boolean = True

    Public Declare Function GetWindowDC Lib "user32" Alias "GetWindowDC" (ByVal hwnd As IntPtr) As IntPtr

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg <> &H85 And m.Msg <> &HF Then
            MyBase.WndProc(m)
            Exit Sub
        End If

        If Afficher Then
            MyBase.WndProc(m)
        End If
    End Sub


End Class
