''' <summary>
''' Defines enums for shell kinds, load directions and load types. Each one starts at 1, so an
''' enum's default value of zero matches none of its members.
''' </summary>
Public Class SAP_Enum

    Enum ShellType
        ''' <summary>
        ''' 薄壳
        ''' </summary>
        Shell_thin = 1
        ''' <summary>
        ''' 厚壳
        ''' </summary>
        Shell_thick = 2
        ''' <summary>
        ''' 薄板
        ''' </summary>
        Plate_thin = 3
        ''' <summary>
        ''' 厚板
        ''' </summary>
        Plate_thick = 4
        ''' <summary>
        ''' 膜
        ''' </summary>
        Membrane = 5
        ''' <summary>
        ''' 分层
        ''' </summary>
        Shell_layered = 6
    End Enum

    ''' <summary>
    ''' Members after Local1 take consecutive values, so X_direction is 4 and Projected_Gravity is
    ''' 11.
    ''' </summary>
    Enum loadDir

        Local1 = 1
        Local2
        Local3
        X_direction
        Y_direction
        Z_direction
        Projected_X_direction
        Projected_Y_direction
        Projected_Z_direction
        Gravity
        Projected_Gravity

    End Enum

    Enum LoadType
        Force = 1
        Moment = 2

    End Enum

End Class
