Imports System.Globalization

Namespace yjk_out
Partial Public Class gengeralFunc
    ''' <summary>
    ''' value rounded half away from zero to digits decimals, as text: (-4414.598, 1) gives
    ''' "-4414.6".
    ''' </summary>
    Public Function 字典中数字舍入(value As Double, digits As Integer) As String
        Return Math.Round(value, digits, MidpointRounding.AwayFromZero).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' value in scientific notation with digits decimals in the mantissa: (12345.6, 2) gives
    ''' "1.23E+04".
    ''' </summary>
    Public Function 字典中科学计数法舍入(value As Double, digits As Integer) As String
        Return value.ToString("0." & New String("0"c, digits) & "E+00", CultureInfo.InvariantCulture)
    End Function
End Class
End Namespace
