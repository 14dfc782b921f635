''' <summary>
''' Computes layout sizes for bound form fields from fixed tables indexed by layout row count (1 to
''' 3) and field size (1 to 7), with one set of tables for headers placed "up" and another for all
''' other positions. Each width table gives a field's width in column units. Its paired dx table
''' gives an extra span that adds colW/9 per unit to the width and, plus one, gives the number of
''' columns the field spans. A zero width marks a size not allowed for that row count.
''' </summary>
Public Class clsFormFieldsParams
    Private s1() As Decimal = {0.08, 0.16, 0.33, 0.5, 0.66, 0, 0}
    Private s11() As Decimal = {0, 0, 0, 0, 0, 0, 0}
    Private s2() As Decimal = {0.16, 0.33, 0.66, 1, 1.33, 1.66, 0}
    Private s22() As Decimal = {0, 0, 0, 1, 1, 1, 0}
    Private s3() As Decimal = {0.16, 0.33, 0.66, 1, 1.33, 1.66, 2.66}
    Private s33() As Decimal = {0, 0, 0, 1, 1, 1, 2}

    Private widthArray As Array() = {s1, s2, s3}
    Private dxArray As Array() = {s11, s22, s33}

    Private Hs1() As Decimal = {0.08, 0.16, 0.33, 0.5, 0.66, 1, 0}
    Private Hs11() As Decimal = {0, 0, 0, 0, 0, 0, 0}
    Private Hs2() As Decimal = {0.33, 0.66, 1, 1.33, 1.66, 2, 0}
    Private Hs22() As Decimal = {0, 0, 0, 1, 1, 1, 0}
    Private Hs3() As Decimal = {0.33, 0.66, 1, 1.5, 2, 2.5, 3}
    Private Hs33() As Decimal = {0, 0, 0, 1, 1, 2, 2}

    Private HwidthArray As Array() = {Hs1, Hs2, Hs3}
    Private HdxArray As Array() = {Hs11, Hs22, Hs33}
    ''' <summary>
    ''' bf is ByRef because its Size may be lowered and written back. rowNum and bf.Size are 1-based
    ''' indexes into the tables.
    ''' </summary>
    Function GetObjectWidth(ByVal colW As Integer, ByVal rowNum As Integer, ByRef bf As BoundField) As Integer

        Dim sizeIndx As Integer = CInt(bf.Size)

        Dim maxSizeIndx As Decimal
        Dim sw As Decimal()
        Dim s As String = bf._HeaderPosition
        If LCase(s) = "up" Then
            sw = HwidthArray(rowNum - 1)
        Else
            sw = widthArray(rowNum - 1)
        End If
        ' A zero width means the size is unavailable, so the size is stepped down at most twice.
        ' For example, row 2 with the header not up and size 7 reads s2(6)=0, so size 6 with width
        ' 1.66 is used instead.
        maxSizeIndx = sw(sizeIndx - 1)
        If maxSizeIndx = 0 Then
            sizeIndx = CInt(sizeIndx) - 1
            maxSizeIndx = sw(sizeIndx - 1)
            If maxSizeIndx = 0 Then
                sizeIndx = CInt(sizeIndx) - 1
                maxSizeIndx = sw(sizeIndx - 1)
            End If
        End If
        bf.Size = sizeIndx.ToString

        Dim dx As Decimal(), rgwideX As Decimal
        If LCase(s) = "up" Then
            dx = HdxArray(rowNum - 1)
        Else
            dx = dxArray(rowNum - 1)
        End If
        rgwideX = dx(sizeIndx - 1)

        ' Continuing the example with colW 90 and s22(5)=1, this gives Int(1.66*90 + 1*10) =
        ' Int(159.4) = 159.
        Return Int(maxSizeIndx * colW + rgwideX * (colW / 9))
    End Function
    Function GetObjectColCount(ByVal colW As Integer, ByVal rowNum As Integer, ByVal nIndex As Integer, ByVal hdrpos As String) As Integer
        Dim dx As Decimal(), rgwideX As Decimal
        If LCase(hdrpos) = "up" Then
            dx = HdxArray(rowNum - 1)
        Else
            dx = dxArray(rowNum - 1)
        End If
        rgwideX = dx(nIndex - 1)

        ' For example, row 3 with the header up and nIndex 5 reads Hs33(4)=1, so the field spans 2
        ' columns.
        Return rgwideX + 1
    End Function

    Function GetHeightPossibilities(ByVal rowNum, ByVal maxSizeIndx, ByVal hdrpos) As Integer
        Dim sw As Decimal()
        Dim dw As Decimal()
        If LCase(hdrpos) = "up" Then
            sw = HwidthArray(rowNum - 1)
            dw = HdxArray(rowNum - 1)
        Else
            sw = widthArray(rowNum - 1)
            dw = dxArray(rowNum - 1)
        End If
        Dim possible As Integer = 0
        ' Counts sizes from the start until a zero width or a dx above maxSizeIndx. For row 3 with
        ' the header not up and maxSizeIndx 1, the scan stops at index 6 (dx 2) and returns 6.
        For index As Integer = 0 To sw.Length - 1
            If sw(index) = 0 Then Exit For
            If dw(index) > maxSizeIndx Then Exit For
            possible = possible + 1
        Next
        Return possible
    End Function
End Class
