''' <summary>
''' Gives three system options fixed integer codes 2, 3 and 4, in one nested enum.
''' </summary>
Public Class BHMSystemConstDefine
    Public Enum SystemOptions
        TienTeNgamDinh = 2
        ChongLenThue = 3
        NhaHangNgamDinh = 4
    End Enum
End Class
