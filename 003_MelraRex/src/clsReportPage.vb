''' <summary>
''' Holds a page's row count and its first and last row numbers as plain read-write properties, with
''' no check that they agree with each other; Dispose does nothing.
''' </summary>
Public Class clsReportPage
    'Tell us about current page information      
    Private _RowsCount As Integer
    Public Property RowsCount() As Integer
        Get
            Return _RowsCount
        End Get
        Set(ByVal value As Integer)
            _RowsCount = value
        End Set
    End Property
    Private _FirstRow As Integer
    Public Property FirstRow() As Integer
        Get
            Return _FirstRow
        End Get
        Set(ByVal value As Integer)
            _FirstRow = value
        End Set
    End Property
    Private _LastRow As Integer
    Public Property LastRow() As Integer
        Get
            Return _LastRow
        End Get
        Set(ByVal value As Integer)
            _LastRow = value
        End Set
    End Property

   

    Public Sub Dispose()
    End Sub

End Class
