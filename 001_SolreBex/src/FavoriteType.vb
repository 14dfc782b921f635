''' <summary>
''' Kinds of shortcut, the values of clsFavorite.FavoriteType.
''' </summary>
Public Enum FavoriteType
    search = 0
    form = 1
    report = 2
End Enum
