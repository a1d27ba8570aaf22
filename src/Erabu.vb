''' <summary>
''' Asks what to register on a tile: OK = a music file, Yes = a folder, Cancel = clear the tile.
''' The buttons' DialogResult values close the dialog.
''' </summary>
Public Class Erabu
End Class
