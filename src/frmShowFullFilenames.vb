''' <summary>
''' Window whose text box shows the full paths of the double-clicked rows.
''' </summary>
Public Class frmShowFullFilenames

End Class
