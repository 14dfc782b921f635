Imports System.ComponentModel

''' <summary>
''' Base of the objects shown in a property grid: every property is handed out wrapped in a
''' GlobalizedPropertyDescriptor, so the grid shows the localized names and descriptions
''' ("PG_" and "PGD_" texts). The rest of the description is the object's own.
''' </summary>
Public Class GlobalizedObject
    Implements ICustomTypeDescriptor

    ''' <summary>
    ''' Builds a new collection on each call, with one GlobalizedPropertyDescriptor around each
    ''' property TypeDescriptor finds for the filter, in the order it gives them. The third argument
    ''' True makes TypeDescriptor skip this class's own ICustomTypeDescriptor; without it the call
    ''' would come back into this method and never end.
    ''' </summary>
    Public Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Dim props As New PropertyDescriptorCollection(Nothing)
        For Each pd As PropertyDescriptor In TypeDescriptor.GetProperties(Me, attributes, True)
            props.Add(New GlobalizedPropertyDescriptor(pd))
        Next
        Return props
    End Function

    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' An empty attribute array filters nothing, so both overloads give the same wrapped list
        ' of every property.
        Return GetProperties(New Attribute() {})
    End Function

    Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
        ' This and the members below pass True for the same reason as GetProperties: they ask for
        ' the type's plain description, so everything but the property list stays unchanged.
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Public Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Function GetEvents(ByVal attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        ' Returns Me for any descriptor, wrapped or not, so the grid reads and writes each
        ' property's value on this instance.
        Return Me
    End Function
End Class
