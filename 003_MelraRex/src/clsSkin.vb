' Reads an XML skin file into a flat list of dotted keys with string values and answers lookups on
' them. Load empties the list, then walks the element children of the root up to five levels deep.
' It stores each attribute under the lowercased path of element names plus the attribute name,
' leaving out the root's own name. Every getter goes through GetElement, a first-match linear
' search. The typed getters write their ByRef argument only when a non-empty value exists, so
' callers preset their defaults.
Imports System.Xml
Public Class clsSkin
    ''' <summary>
    ''' Holds paire items in insertion order; Store has already lowercased their keys, and
    ''' duplicates are kept.
    ''' </summary>
    Private _MyCollection As New Collection
    Public Name As String
    Public Sub dispose()

        For Each xitm As paire In _MyCollection
            xitm = Nothing
        Next
        _MyCollection.clear()
        _MyCollection = Nothing

    End Sub
    Public Function Load(ByVal path As String) As Boolean
        ' The list is cleared before parsing, so a file that fails to load returns False with the
        ' previous settings already gone.
        clear()

        Dim mydoc As New XmlDocument
        Try
            mydoc.Load(path)
        Catch e As Exception
            Return False
        End Try

        Dim rt As XmlElement
        rt = mydoc.DocumentElement
        For Each fruit As XmlNode In rt.ChildNodes
            ' Nodes that are not elements, such as text or comments, are skipped and add no key
            ' segment.
            If fruit.NodeType <> XmlNodeType.Element Then Continue For

            If fruit.ChildNodes.Count = 0 Then
                For Each varietal As XmlAttribute In fruit.Attributes
                    ' Example: the root child <font face="Arial"/> gives the key "font.face" with
                    ' the value "Arial".
                    Store(fruit.Name & "." & varietal.Name, varietal.Value)
                Next
            Else
                For Each varietal As XmlAttribute In fruit.Attributes
                    Store(fruit.Name & "." & varietal.Name, varietal.Value)
                Next
                For Each vr As XmlNode In fruit.ChildNodes
                    If vr.NodeType <> XmlNodeType.Element Then Continue For
                    If vr.ChildNodes.Count = 0 Then
                        For Each varietal As XmlAttribute In vr.Attributes
                            ' One level deeper, <report><title size="12"/></report> under the root
                            ' gives "report.title.size".
                            Store(fruit.Name & "." & vr.Name & "." & varietal.Name, varietal.Value)
                        Next
                    Else
                        For Each varietal As XmlAttribute In vr.Attributes
                            Store(fruit.Name & "." & vr.Name & "." & varietal.Name, varietal.Value)
                        Next

                        For Each vr2 As XmlNode In vr.ChildNodes
                            If vr2.NodeType <> XmlNodeType.Element Then Continue For
                            If vr2.ChildNodes.Count = 0 Then
                                For Each varietal As XmlAttribute In vr2.Attributes
                                    Store(fruit.Name & "." & vr.Name & "." & vr2.Name & "." & varietal.Name, varietal.Value)
                                Next
                            Else
                                For Each varietal As XmlAttribute In vr2.Attributes
                                    Store(fruit.Name & "." & vr.Name & "." & vr2.Name & "." & varietal.Name, varietal.Value)
                                Next

                                For Each vr3 As XmlNode In vr2.ChildNodes
                                    If vr3.NodeType <> XmlNodeType.Element Then Continue For
                                    If vr2.ChildNodes.Count = 0 Then
                                        For Each varietal As XmlAttribute In vr3.Attributes
                                            Store(fruit.Name & "." & vr.Name & "." & vr2.Name & "." & vr3.Name & "." & varietal.Name, varietal.Value)
                                        Next
                                    Else
                                        For Each varietal As XmlAttribute In vr3.Attributes
                                            Store(fruit.Name & "." & vr.Name & "." & vr2.Name & "." & vr3.Name & "." & varietal.Name, varietal.Value)
                                        Next

                                        For Each vr4 As XmlNode In vr3.ChildNodes
                                            If vr4.NodeType <> XmlNodeType.Element Then Continue For
                                            For Each varietal As XmlAttribute In vr4.Attributes
                                                Store(fruit.Name & "." & vr.Name & "." & vr2.Name & "." & vr3.Name & "." & vr4.Name & "." & varietal.Name, varietal.Value)
                                            Next
                                        Next
                                    End If
                                Next

                            End If


                        Next

                    End If

                Next
            End If
        Next
        Return True

    End Function
    Private Sub Store(ByVal ky As String, ByVal vl As String)
        Dim val As New paire
        ' Lowercasing here and in GetElement makes lookups case-insensitive.
        val.ky = LCase(ky)
        val.vl = vl
        ' There is no duplicate check: a repeated key is appended, and GetElement keeps returning
        ' the earlier value.
        _MyCollection.Add(val)
    End Sub
    Public Sub clear()
        For Each xitm As paire In _MyCollection
            xitm = Nothing
        Next
        _MyCollection.clear()
    End Sub
    Public Function GetElement(ByVal ky As String) As String
        For Each xitm As paire In _MyCollection
            If xitm.ky = LCase(ky) Then
                Return xitm.vl
            End If
        Next
        ' A missing key returns Nothing, which the <> "" test in the typed getters treats the same
        ' as an empty value.
        Return Nothing
    End Function
    Public Function GetIntElement(ByVal ky As String, ByRef intValue As Integer) As Boolean
        Dim str As String = GetElement(ky)
        If str <> "" Then
            ' The string is converted implicitly: "12" becomes 12, while non-numeric text raises a
            ' cast exception.
            intValue = str
            Return True
        End If
        Return False
    End Function
    Public Function GetColorElement(ByVal ky As String, ByRef intValue() As Integer) As Boolean
        Dim str As String = GetElement(ky)
        If str <> "" Then
            ' Example: "192,192,192" splits into three parts that fill intValue(0) to intValue(2),
            ' so the caller's array needs at least three slots. Any other part count returns False
            ' and leaves the array unchanged.
            Dim strArr() As String = str.Split(",")

            If strArr.Length = 3 Then   'if r,g,b
                intValue(0) = strArr(0)
                intValue(1) = strArr(1)
                intValue(2) = strArr(2)

                Return True
            End If

        End If
        Return False
    End Function
    Public Function GetStringElement(ByVal ky As String, ByRef strValue As String) As Boolean
        Dim str As String = GetElement(ky)
        If str <> "" Then
            strValue = str
            Return True
        End If
        Return False
    End Function
End Class
