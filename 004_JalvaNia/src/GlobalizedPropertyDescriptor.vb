' Wraps another `PropertyDescriptor` and forwards most members to it. Display name and description
' are replaced by the result of `common.DW_GetText` for keys built from the wrapped descriptor's
' display name. Reading a value returns an empty string whenever the component's `ContentType` is
' empty.
Imports System.ComponentModel

Public Class GlobalizedPropertyDescriptor
    Inherits PropertyDescriptor
    ''' <summary>
    ''' The wrapped descriptor; `GetValue` reaches it only for a non-empty `ContentType`, and the
    ''' two text properties only borrow its `DisplayName`.
    ''' </summary>
    Private basePropertyDescriptor As PropertyDescriptor
    Private localizedName As String = ""
    Private localizedDescription As String = ""

    Public Sub Reserved()
    End Sub

    Public Sub New(ByVal basePropertyDescriptor As PropertyDescriptor)
        ' The base constructor takes its name and attributes from the wrapped descriptor.
        MyBase.New(basePropertyDescriptor)
        Me.basePropertyDescriptor = basePropertyDescriptor
    End Sub

    Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
        Return basePropertyDescriptor.CanResetValue(component)
    End Function

    Public Overrides ReadOnly Property ComponentType() As Type
        Get
            Return basePropertyDescriptor.ComponentType
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            ' The key is "PG_" plus the wrapped display name, e.g. "PG_Width" for a property
            ' displayed as Width.
            Return common.DW_GetText("PG_" & basePropertyDescriptor.DisplayName)
        End Get
    End Property
    Public Overrides ReadOnly Property Description() As String
        Get
            ' This uses the same display-name suffix with the prefix "PGD_", so a property's name
            ' and description keys differ only in prefix.
            Return common.DW_GetText("PGD_" & basePropertyDescriptor.DisplayName)
        End Get
    End Property

    Public Overrides Function GetValue(ByVal component As Object) As Object
        If component Is Nothing Then
            Return Nothing
        Else
            ' The component must be a `FieldProperties`; any other type makes `CType` throw
            ' `InvalidCastException`.
            Dim NFielditem As FieldProperties = CType(component, FieldProperties)
            ' With an empty `ContentType`, every property reads as an empty string, whatever its
            ' declared type.
            If (NFielditem.ContentType = String.Empty) Then
                Return String.Empty
            Else
                Return basePropertyDescriptor.GetValue(component)
            End If
        End If
    End Function

    Public Overrides ReadOnly Property IsReadOnly() As Boolean
        Get
            Return basePropertyDescriptor.IsReadOnly
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return basePropertyDescriptor.Name
        End Get
    End Property


    Public Overrides ReadOnly Property PropertyType() As Type
        Get
            Return basePropertyDescriptor.PropertyType
        End Get
    End Property

    Public Overrides Sub ResetValue(ByVal component As Object)
        basePropertyDescriptor.ResetValue(component)
    End Sub

    Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
        Return basePropertyDescriptor.ShouldSerializeValue(component)
    End Function

    Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
        basePropertyDescriptor.SetValue(component, value)
    End Sub
End Class
