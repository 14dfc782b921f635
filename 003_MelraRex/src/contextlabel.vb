Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Read-only, borderless TextBox used as a label that can grow to fit several lines.
''' </summary>
Public Class superLabel
	Inherits TextBox
	Public BaseHeight As Integer = -1
	Private Declare Function SendMessageINT Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Int32, ByVal wParam As Int32, ByVal lParam As IntPtr) As Integer
	Private Const EM_GETLINECOUNT As Integer = &HBA
	Public Sub New()
		MyBase.new()
		Me.ReadOnly = True
		Multiline = True
		Me.BorderStyle = BorderStyle.None
		' Captures the one-line height that SetHeight adds to.
		BaseHeight = Me.Height
	End Sub
	''' <summary>
	''' Asks the control for its line count through EM_GETLINECOUNT and treats 0 as 1. Each extra
	''' line adds 13, e.g. 3 lines gives BaseHeight + 26.
	''' </summary>
	Public Sub SetHeight()
		Dim n As Integer
		n = SendMessageINT(Me.Handle, EM_GETLINECOUNT, 0, IntPtr.Zero)

		If n = 0 Then n = 1
		Me.Height = (n - 1) * 13 + BaseHeight

	End Sub
End Class

''' <summary>
''' Label that sizes itself to the measured height of its text at its current width, never below its
''' starting height.
''' </summary>
Public Class multiLabel
	Inherits TextBox
	Dim bsht As Integer
	Public Sub New()
		MyBase.new()
		Me.ReadOnly = True
		Multiline = True
		Me.BorderStyle = BorderStyle.None
		bsht = Me.Height
	End Sub
	Public Sub SetHeight()
		Dim gr As Graphics
		Dim sizef As System.Drawing.SizeF

		Dim font1 As System.Drawing.Font = Me.Font

		' A tall layout box lets only the width limit where the text wraps.
		Dim sf As SizeF = New SizeF(Me.Width, 5000)

		gr = System.Drawing.Graphics.FromHwnd(Me.Handle)

		sizef = gr.MeasureString(Me.Text, font1, sf)

		gr.Dispose()
		If sizef.Height < bsht Then
			Me.Height = bsht
		Else
			Me.Height = sizef.Height
		End If
	End Sub
End Class
