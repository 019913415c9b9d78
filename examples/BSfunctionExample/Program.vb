' Prints figures read from the YJK reports of one folder. A model path inside that folder is built
' only for the wmass reader, which finds its report beside it. wmass.out is required;
' wdyna_spec.out and wbmb.out are each read only when present. Exit code 2 means a wrong argument
' count, 1 a missing wmass.out, and 0 success.
Imports System.IO
Imports yjk_out

''' <summary>
''' Reads the YJK reports in the folder given on the command line (wmass.out, wdyna_spec.out,
''' wbmb.out) and prints a few figures of the model through the BSfunction readers.
''' </summary>
Module Program
    Function Main(args As String()) As Integer
        ' Exactly one argument, the folder, is accepted; none or several print the usage line.
        If args.Length <> 1 Then
            Console.Error.WriteLine("usage: BSfunctionExample <folder with YJK reports>")
            Return 2
        End If
        Dim folder = args(0).TrimEnd("/"c, "\"c)

        ' The wmass reader loads the wmass.out beside the model path it is made from.
        Dim model = Path.Combine(folder, "model.yjk")
        Dim wmass As New wmassObject(model)
        ' IsPass is checked before any get_ call, so figures are read only from a report that is
        ' there.
        If Not wmass.IsPass(model) Then
            Console.Error.WriteLine("no wmass.out in " & folder)
            Return 1
        End If
        Console.WriteLine("modes considered: " & wmass.get_DXSnumber())
        Console.WriteLine("wind: " & wmass.get_Calc风())
        Dim xp As String = "", yp As String = ""
        wmass.get_Periodic(xp, yp)
        Console.WriteLine("fundamental period X: " & xp & " s, Y: " & yp & " s")
        Console.WriteLine("base shear-to-weight ratio X: " & wmass.get_BotRatX() & ", Y: " & wmass.get_BotRatY())
        Dim frame As String = "", steelframe As String = "", wall As String = ""
        wmass.get_KZDJ(frame, steelframe, wall)
        Console.WriteLine("seismic defence line of frame: " & frame & ", of shear walls: " & wall)
        Dim floors As New List(Of String), masses As New List(Of String)
        wmass.get_MassperFloor(floors, masses)
        ' Each floor is paired by index with the mass at the same position.
        For i = 0 To floors.Count - 1
            Console.WriteLine("floor " & floors(i).Trim() & " mass: " & masses(i) & " t")
        Next
        Dim ax As New List(Of String), ay As New List(Of String)
        wmass.get_ShearWallArea(ax, ay)
        Console.WriteLine("shear wall area X: " & String.Join(", ", ax) & "; Y: " & String.Join(", ", ay))

        Dim spec = Path.Combine(folder, "wdyna_spec.out")
        ' A missing optional report is skipped without ending the run.
        If File.Exists(spec) Then
            Console.WriteLine("total X seismic action (spectrum): " & New DynaObject().ReadDynaSpec(spec, "").Trim())
        End If

        Dim wbmb = Path.Combine(folder, "wbmb.out")
        If File.Exists(wbmb) Then
            ' ids are the numbers whose ratios Get暗柱配筋率 is asked for; ratios starts empty and is
            ' printed after the call.
            Dim ids As New List(Of String) From {"12", "13"}, ratios As New List(Of String)
            Call New wbmbObject(wbmb).Get暗柱配筋率(ids, ratios)
            Console.WriteLine("boundary column rebar ratio (%) of " & String.Join(", ", ids) & ": " & String.Join(", ", ratios))
        End If
        Return 0
    End Function
End Module
