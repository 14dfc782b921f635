' Holds the settings for a selection control as public fields: the main and sub titles, flags for
' showing the aggregate list box and the check box, a single-element mode with its index, a
' collection of fields, and the flag strings AutFlags and NotAutFlags. It has no behaviour, and
' callers fill and read the fields directly.
Imports DeliaAdoConnectionString
Imports MelraRex.clsgeneraltools
Imports ormdelia
Public Class clsucSelectionParams
    Public MainTitle As String
    Public SubTitle As String
    Public ViewAgregatListBox As Boolean
    Public ViewCheckBox As Boolean
    Public AgregatListBoxType As Boolean
    Public OneElementInFieldsLB As Boolean
    Public OneElementIndex As Integer
    Public Agregat As Boolean            ' Obsolete
    Public ImageKey As Integer        ' Obsolete
    Public ImgList As ImageList      ' Obsolete
    Public ImageTitle As String       ' Obsolete
    Public PictureBox1Location As Point   ' Obsolete
    Public PictureBox1Size As Size    ' Obsolete
    Public PictureBox2Location As Point    ' Obsolete
    Public PictureBox2Size As Size        ' Obsolete
    Public PictureBox3Location As Point   ' Obsolete
    Public PictureBox3Size As Size    ' Obsolete
    Public FldCollection As Microsoft.VisualBasic.Collection   ' Collection of DeliaField
    Public AutFlags As String
    Public NotAutFlags As String
End Class
