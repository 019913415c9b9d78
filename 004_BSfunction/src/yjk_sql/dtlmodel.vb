Imports System.Data.SQLite
Imports System.IO

Namespace yjk_sql
''' <summary>
''' Opens the dtlmodel.sdb SQLite model database in the given folder once, at construction, and
''' serves its tables as per-column string lists. Each get_ method makes one SQLGeneral.ReadDB call
''' per column on the shared connection and assigns the results to its ByRef parameters, replacing
''' whatever lists the caller passed in.
''' </summary>
Public Class dtlmodel
    Private _dtldll As String
    ''' <summary>
    ''' Set only through its backing field in the constructor; assigning it later does not move
    ''' _dtlmodelpath or the open connection.
    ''' </summary>
    Public Property yjkpath As String
        '获取支撑数据库的地址
    Public _dtlmodelpath As String
    ''' <summary>
    ''' Shared by every get_ method; it stays Nothing when the database file was missing at
    ''' construction.
    ''' </summary>
    Dim dtlconnection As SQLiteConnection
    Public Sub New(yjkpath As String)
        _yjkpath = yjkpath
        _dtlmodelpath = Path.Combine(yjkpath, "dtlmodel.sdb")
        If checkdtlmodelExist() Then
            dtlconnection = OpenDB()
        End If
    End Sub
    ''' <summary>
    ''' Checks the file each time it is called, so the answer follows the file system now, not the
    ''' state at construction.
    ''' </summary>
    Public Function checkdtlmodelExist() As Boolean
        Return File.Exists(_dtlmodelpath)
    End Function
    ''' <summary>
    ''' Each call opens a new connection that the caller owns and must close, for example with
    ''' CloseDB. It returns Nothing when the file is absent.
    ''' </summary>
    Public Function OpenDB() As SQLiteConnection
        If checkdtlmodelExist() Then
            Dim con As New SQLiteConnection("Data Source=" & _dtlmodelpath)
            con.Open()
            Return con
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Close on a Nothing connection throws NullReferenceException, so pass only a connection that
    ''' OpenDB actually returned.
    ''' </summary>
    Public Sub CloseDB(conn As SQLiteConnection)
        conn.Close()
    End Sub

    ''' <summary>
    ''' Every column is read ordered by fid, so the same index across the five lists refers to the
    ''' same row of tower_story_info as long as fid orders the rows uniquely.
    ''' </summary>
    Public Sub get_FloorInfo(ByRef BZC As List(Of String), ByRef LevelB As List(Of String), ByRef height As List(Of String), ByRef conc As List(Of String), ByRef ZRCn As List(Of String))
        Dim sqlreader As New SQLGeneral
        BZC = sqlreader.ReadDB(dtlconnection, "tower_story_info", "code_number", "fid")
        LevelB = sqlreader.ReadDB(dtlconnection, "tower_story_info", "story_id", "fid")
        ZRCn = sqlreader.ReadDB(dtlconnection, "tower_story_info", "story_dead_force", "fid")
        height = sqlreader.ReadDB(dtlconnection, "tower_story_info", "story_height", "fid")
        conc = sqlreader.ReadDB(dtlconnection, "tower_story_info", "story_lc", "fid")
    End Sub

    ''' <summary>
    ''' All four columns of beam_section_definitions are ordered by section_prop_id, which keeps
    ''' shape, material, kind and name aligned per section.
    ''' </summary>
    Public Sub get_BeamSect(ByRef shape As List(Of String), ByRef Mat As List(Of String), ByRef kind As List(Of String), ByRef name As List(Of String))
        Dim sqlreader As New SQLGeneral
        shape = sqlreader.ReadDB(dtlconnection, "beam_section_definitions", "section_info", "section_prop_id")
        Mat = sqlreader.ReadDB(dtlconnection, "beam_section_definitions", "beam_mat", "section_prop_id")
        kind = sqlreader.ReadDB(dtlconnection, "beam_section_definitions", "shape_method", "section_prop_id")
        name = sqlreader.ReadDB(dtlconnection, "beam_section_definitions", "section_name", "section_prop_id")
    End Sub

    ''' <summary>
    ''' Column sections follow the same rule: five columns of column_section_definitions, each
    ''' ordered by section_prop_id.
    ''' </summary>
    Public Sub get_ColumnSect(ByRef Shape As List(Of String), ByRef Mat As List(Of String), ByRef Kind As List(Of String), ByRef Rotate As List(Of String), ByRef Sname As List(Of String))
        Dim sqlreader As New SQLGeneral
        Shape = sqlreader.ReadDB(dtlconnection, "column_section_definitions", "section_info", "section_prop_id")
        Mat = sqlreader.ReadDB(dtlconnection, "column_section_definitions", "column_mat", "section_prop_id")
        Kind = sqlreader.ReadDB(dtlconnection, "column_section_definitions", "shape_method", "section_prop_id")
        Sname = sqlreader.ReadDB(dtlconnection, "column_section_definitions", "section_name", "section_prop_id")
        Rotate = sqlreader.ReadDB(dtlconnection, "column_section_definitions", "rotate", "section_prop_id")
    End Sub

    ''' <summary>
    ''' Coordinates, height differences, eccentricity and rotation are each read ordered by beam_id,
    ''' so these lists line up per beam.
    ''' </summary>
    Public Sub get_BeamInfo(ByRef x1 As List(Of String), ByRef y1 As List(Of String), ByRef x2 As List(Of String), ByRef y2 As List(Of String), ByRef HDiff1 As List(Of String), ByRef HDiff2 As List(Of String), ByRef StdFlrID As List(Of String), ByRef No As List(Of String), ByRef ID As List(Of String), ByRef ecc As List(Of String), ByRef rotate As List(Of String))
        Dim sqlreader As New SQLGeneral
        StdFlrID = sqlreader.ReadDB(dtlconnection, "beam_definitions", "std_flr_id", "beam_id")
        ID = sqlreader.ReadDB(dtlconnection, "beam_definitions", "beam_id", "beam_id")
        No = sqlreader.ReadDB(dtlconnection, "beam_definitions", "section_prop_id", "beam_id")
        x1 = sqlreader.ReadDB(dtlconnection, "beam_definitions", "start_point_x", "beam_id")
        y1 = sqlreader.ReadDB(dtlconnection, "beam_definitions", "start_point_y", "beam_id")
        x2 = sqlreader.ReadDB(dtlconnection, "beam_definitions", "end_point_x", "beam_id")
        y2 = sqlreader.ReadDB(dtlconnection, "beam_definitions", "end_point_y", "beam_id")
        HDiff1 = sqlreader.ReadDB(dtlconnection, "beam_definitions", "start_h_diff", "beam_id")
        HDiff2 = sqlreader.ReadDB(dtlconnection, "beam_definitions", "end_h_diff", "beam_id")
        ecc = sqlreader.ReadDB(dtlconnection, "beam_definitions", "beam_vertical_eccentric", "beam_id")
        rotate = sqlreader.ReadDB(dtlconnection, "beam_definitions", "rotate", "beam_id")
    End Sub

    Public Sub get_ColumnInfo(ByRef X As List(Of String), ByRef Y As List(Of String), ByRef StdFlrID As List(Of String), ByRef No As List(Of String), ByRef eccx As List(Of String), ByRef eccy As List(Of String))
        Dim sqlreader As New SQLGeneral
        X = sqlreader.ReadDB(dtlconnection, "column_definitions", "point_x", "column_id")
        Y = sqlreader.ReadDB(dtlconnection, "column_definitions", "point_y", "column_id")
        StdFlrID = sqlreader.ReadDB(dtlconnection, "column_definitions", "std_flr_id", "column_id")
        No = sqlreader.ReadDB(dtlconnection, "column_definitions", "section_prop_id", "column_id")
        eccx = sqlreader.ReadDB(dtlconnection, "column_definitions", "eccentricity_x", "column_id")
        eccy = sqlreader.ReadDB(dtlconnection, "column_definitions", "eccentricity_y", "column_id")
    End Sub

    Public Sub get_Wallthick(ByRef thick As List(Of String), ByRef StdFlrID As List(Of String), ByRef No As List(Of String))
        Dim sqlreader As New SQLGeneral
        thick = sqlreader.ReadDB(dtlconnection, "wall_definitions", "wall_thick", "std_flr_id")
        StdFlrID = sqlreader.ReadDB(dtlconnection, "wall_definitions", "std_flr_id", "std_flr_id")
        No = sqlreader.ReadDB(dtlconnection, "wall_definitions", "wall_id", "std_flr_id")
    End Sub

    ''' <summary>
    ''' Unlike the methods above, this uses the three-argument ReadDB overload, which has no
    ''' ordering parameter.
    ''' </summary>
    Public Sub get_WallInfo(ByRef x1 As List(Of String), ByRef y1 As List(Of String), ByRef x2 As List(Of String), ByRef y2 As List(Of String), ByRef ecc As List(Of String))
        Dim sqlreader As New SQLGeneral
        x1 = sqlreader.ReadDB(dtlconnection, "wall", "start_point_x")
        y1 = sqlreader.ReadDB(dtlconnection, "wall", "start_point_y")
        x2 = sqlreader.ReadDB(dtlconnection, "wall", "end_point_x")
        y2 = sqlreader.ReadDB(dtlconnection, "wall", "end_point_y")
        ecc = sqlreader.ReadDB(dtlconnection, "wall", "horizontal_eccentricity")
    End Sub

    ''' <summary>
    ''' Reads seven columns of brace_section_definitions, each ordered by section_prop_id.
    ''' </summary>
    Public Sub get_BreceSect(ByRef mlno As List(Of String), ByRef shapeval As List(Of String), ByRef stdflrid As List(Of String), ByRef secname As List(Of String), ByRef rotate As List(Of String), ByRef Mat As List(Of String), ByRef Kind As List(Of String))
        Dim sqlreader As New SQLGeneral
        mlno = sqlreader.ReadDB(dtlconnection, "brace_section_definitions", "section_prop_id", "section_prop_id")
        Mat = sqlreader.ReadDB(dtlconnection, "brace_section_definitions", "brace_mat", "section_prop_id")
        shapeval = sqlreader.ReadDB(dtlconnection, "brace_section_definitions", "section_info", "section_prop_id")
        secname = sqlreader.ReadDB(dtlconnection, "brace_section_definitions", "section_name", "section_prop_id")
        rotate = sqlreader.ReadDB(dtlconnection, "brace_section_definitions", "rotate", "section_prop_id")
        Kind = sqlreader.ReadDB(dtlconnection, "brace_section_definitions", "shape_method", "section_prop_id")
        stdflrid = sqlreader.ReadDB(dtlconnection, "brace_section_definitions", "brace_use_method", "section_prop_id")
    End Sub

    ''' <summary>
    ''' Pz values of wall_concentrated_load, ordered by std_flr_id.
    ''' </summary>
    Public Sub get_WallConc(ByRef conc As List(Of String))
        Dim sqlreader As New SQLGeneral
        conc = sqlreader.ReadDB(dtlconnection, "wall_concentrated_load", "Pz", "std_flr_id")
    End Sub

    ''' <summary>
    ''' Dead and live loads are both ordered by fid, so index i in each list comes from the same
    ''' std_flr_load row.
    ''' </summary>
    Public Sub get_StdFlrLoad(ByRef dead As List(Of String), ByRef live As List(Of String))
        Dim sqlreader As New SQLGeneral
        dead = sqlreader.ReadDB(dtlconnection, "std_flr_load", "DeadLoad", "fid")
        live = sqlreader.ReadDB(dtlconnection, "std_flr_load", "LiveLoad", "fid")
    End Sub

    ''' <summary>
    ''' Conc values ordered by std_flr_id, like the slab thickness read below.
    ''' </summary>
    Public Sub get_StdFlrSlabconc(ByRef flrconc As List(Of String))
        Dim sqlreader As New SQLGeneral
        flrconc = sqlreader.ReadDB(dtlconnection, "std_flr_slab_conc_load", "Conc", "std_flr_id")
    End Sub

    ''' <summary>
    ''' Thick values of std_flr_slab_thick, ordered by std_flr_id.
    ''' </summary>
    Public Sub get_StdFLrSlabthick(ByRef thick As List(Of String))
        Dim sqlreader As New SQLGeneral
        thick = sqlreader.ReadDB(dtlconnection, "std_flr_slab_thick", "Thick", "std_flr_id")
    End Sub

    ''' <summary>
    ''' Only StdFlrID is ordered, by slab_id; the point, height-difference, type and hole columns
    ''' use the three-argument overload without an ordering column.
    ''' </summary>
    Public Sub get_SlabInfo(ByRef StdFlrID As List(Of String), ByRef x As List(Of String), ByRef y As List(Of String), ByRef z As List(Of String), ByRef t As List(Of String), ByRef d As List(Of String), ByRef l As List(Of String), ByRef ishole As List(Of String))
        Dim sqlreader As New SQLGeneral
        StdFlrID = sqlreader.ReadDB(dtlconnection, "slab_definitions", "std_flr_id", "slab_id")
        x = sqlreader.ReadDB(dtlconnection, "slab_definitions", "point_x")
        y = sqlreader.ReadDB(dtlconnection, "slab_definitions", "point_y")
        z = sqlreader.ReadDB(dtlconnection, "slab_definitions", "h_diff")
        t = sqlreader.ReadDB(dtlconnection, "slab_definitions", "slab_type")
        d = sqlreader.ReadDB(dtlconnection, "slab_definitions", "dead_load")
        l = sqlreader.ReadDB(dtlconnection, "slab_definitions", "live_load")
        ishole = sqlreader.ReadDB(dtlconnection, "slab_definitions", "is_hole")
    End Sub
    ''' <summary>
    ''' Reads the same slab_definitions columns, in the same orders, as get_SlabInfo.
    ''' </summary>
    Public Sub get_SlabInfoNew(ByRef StdFlrID As List(Of String), ByRef x As List(Of String), ByRef y As List(Of String), ByRef z As List(Of String), ByRef t As List(Of String), ByRef d As List(Of String), ByRef l As List(Of String), ByRef ishole As List(Of String), ByRef ID As List(Of String))
        Dim sqlreader As New SQLGeneral
        StdFlrID = sqlreader.ReadDB(dtlconnection, "slab_definitions", "std_flr_id", "slab_id")
        x = sqlreader.ReadDB(dtlconnection, "slab_definitions", "point_x")
        y = sqlreader.ReadDB(dtlconnection, "slab_definitions", "point_y")
        z = sqlreader.ReadDB(dtlconnection, "slab_definitions", "h_diff")
        t = sqlreader.ReadDB(dtlconnection, "slab_definitions", "slab_type")
        d = sqlreader.ReadDB(dtlconnection, "slab_definitions", "dead_load")
        l = sqlreader.ReadDB(dtlconnection, "slab_definitions", "live_load")
        ishole = sqlreader.ReadDB(dtlconnection, "slab_definitions", "is_hole")
        ID = sqlreader.ReadDB(dtlconnection, "slab_definitions", "slab_id")
    End Sub


    ''' <summary>
    ''' Beam loads of beam_load, one entry per load ordered by load_id: the load's shape text, the
    ''' beam_id it sits on and its load type.
    ''' </summary>
    Public Sub get_BeamLoad(ByRef Shape As List(Of String), ByRef id As List(Of String), ByRef type As List(Of String))
        Dim sqlreader As New SQLGeneral
        Shape = sqlreader.ReadDB(dtlconnection, "beam_load", "load_shape", "load_id")
        id = sqlreader.ReadDB(dtlconnection, "beam_load", "beam_id", "load_id")
        type = sqlreader.ReadDB(dtlconnection, "beam_load", "load_type", "load_id")
    End Sub

    ''' <summary>
    ''' Returns its argument unchanged, typed as Object.
    ''' </summary>
    Public Function 截面处理(a As String)
        Return a
    End Function
End Class
End Namespace
