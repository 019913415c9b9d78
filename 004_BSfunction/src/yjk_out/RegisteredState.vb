Namespace yjk_out
''' <summary>
''' Byte conversions that wmassObject.get_JGTX joins with the YJK registration state
''' (yjk_yp.BS_yp_yjksoft). They belong to that registration scheme, which is not part of this
''' library: each throws NotSupportedException, so get_JGTX gives no result.
''' </summary>
Public Module RegisteredBytes
    Public Function BooleanToByte(value As Boolean) As Byte
        Throw New NotSupportedException("BooleanToByte belongs to the YJK registration scheme, which this library does not have.")
    End Function

    Public Function ByteTo2Byte(first As Integer, second As Integer) As Integer
        Throw New NotSupportedException("ByteTo2Byte belongs to the YJK registration scheme, which this library does not have.")
    End Function
End Module
End Namespace

Namespace yjk_yp
''' <summary>
''' The registration state of the YJK software installation. It is not part of this library: each
''' member throws NotSupportedException; no state is made up.
''' </summary>
Public Class BS_yp_yjksoft
    Public Shared Function getRstate() As Boolean
        Throw New NotSupportedException("The YJK registration state is not available.")
    End Function

    Public Shared Function getRNum() As Integer
        Throw New NotSupportedException("The YJK registration state is not available.")
    End Function

    Public Shared Function getRange() As Integer
        Throw New NotSupportedException("The YJK registration state is not available.")
    End Function
End Class
End Namespace
