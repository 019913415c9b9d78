''' <summary>
''' Groups a load-direction enum whose members are numbered 1 through 7.
''' </summary>
Public Class MIDAS_Enum

    Enum LoadDir
        LX = 1
        LY = 2
        LZ = 3
        GX = 4
        GY = 5
        GZ = 6
        VECTOR = 7
    End Enum

End Class
