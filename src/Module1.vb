Module Module1

    ' The button and the html title say 20.
    Public Const g_NumOfFilesToShow As Integer = 20

    Public Structure FileSlot
        Public FileName As String
        Public FileSize As Long
    End Structure

    ' Slots 1 to g_NumOfFilesToShow are used; slot 0 stays empty.
    Public g_arr_Files(g_NumOfFilesToShow) As FileSlot
    ' The smallest size held in the slots and the slot that holds it.
    Public g_MinVal As Long
    Public g_MinValIdx As Integer

End Module
