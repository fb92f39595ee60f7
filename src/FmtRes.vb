''' <summary>
''' Resolution list entries kept when a preset's size is not in the list.
''' </summary>
Module FmtRes
    Friend Const KeepCustRes As String = MyConst.CustomStr
End Module
