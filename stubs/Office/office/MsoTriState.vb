' Stand-in for the Office shared interop assembly "office" (Microsoft.Office.Core), which can't be had here.
Namespace Microsoft.Office.Core
    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
        msoCTrue = 1
        msoTriStateToggle = -3
        msoTriStateMixed = -2
    End Enum
End Namespace
