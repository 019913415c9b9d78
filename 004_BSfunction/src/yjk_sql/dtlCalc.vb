Imports System.Data.SQLite
Imports System.IO

Namespace yjk_sql
''' <summary>
''' Finds dtlCalculate.db3 in the dtlCalculate subfolder of the project folder and hands out
''' connections to it. The other members return their outputs through ByRef parameters or return
''' values.
''' </summary>
Public Class dtlCalc

    ''' <summary>
    ''' Fixed in New. Later changes to yjkpath do not move this file, even though dtlCalcpath does
    ''' follow them.
    ''' </summary>
    Private m_dbFile As String

    Private m_dbPath As String

    Private m_yjkpath As String

    ''' <summary>
    ''' Private and not assigned anywhere in this class, so OpenDB always takes its Else branch.
    ''' </summary>
    Private _sqliteconn As SQLiteConnection

    Public Property yjkpath() As String
        Get

            yjkpath = m_yjkpath
        End Get
        Set(ByVal value As String)

            m_yjkpath = value
        End Set
    End Property

    ''' <summary>
    ''' Recomputed from m_yjkpath on every read. The Set accessor throws away the value it is given.
    ''' </summary>
    Public Property dtlCalcpath() As String
        Get

            dtlCalcpath = Path.Combine(m_yjkpath, "dtlCalculate")
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    ''' <summary>
    ''' Each call returns a new, unopened connection. Nothing here keeps a reference to it, so the
    ''' caller must Open it and later close it through CloseDB.
    ''' </summary>
    Public Function OpenDB() As SQLiteConnection
        If _sqliteconn IsNot Nothing Then
            Return _sqliteconn
        Else
            Return New SQLite.SQLiteConnection("Data Source=" & m_dbFile & ";Version=3;Synchronous=OFF;Journal Mode=MEMORY")
        End If
    End Function

    Public Sub CloseDB(ByVal conn As SQLiteConnection)
        conn.Close()
    End Sub

    ''' <summary>
    ''' m_yjkpath must be assigned before dtlCalcpath is read, because that property combines
    ''' m_yjkpath. For yjkpath "proj", m_dbFile becomes "proj\dtlCalculate\dtlCalculate.db3". If the
    ''' two lines were reversed, Path.Combine would receive Nothing and throw ArgumentNullException.
    ''' </summary>
    Public Sub New(ByVal yjkpath As String)

        m_yjkpath = yjkpath
        m_dbFile = Path.Combine(dtlCalcpath, "dtlCalculate.db3")

    End Sub

    ''' <summary>
    ''' Shared, so it is called on the class without an instance. The result is preset to -1 and
    ''' nothing assigns it afterwards, so every Totid gives -1.
    ''' </summary>
    Public Shared Function GetIDByTotID(ByVal Totid As Integer) As Integer

        GetIDByTotID = -1

    End Function

    Public Function checkdtlCalcExist() As Boolean
        Return True

    End Function

    Public Function get_BeamID() As List(Of String)
        Return Nothing

    End Function

    Public Function get_ColumnID() As List(Of String)
        Return Nothing

    End Function

    Public Sub get_BeamInfo(ByRef jt1 As List(Of String), ByRef jt2 As List(Of String), ByRef mdflr As List(Of String), ByRef MdlNo As List(Of String))

    End Sub

    Public Sub get_BeamAs(ByRef astop As List(Of String), ByRef asbottom As List(Of String))

    End Sub

    ''' <summary>
    ''' astop and asbottom are ByRef Strings. Strings cannot be changed in place, so a result can
    ''' only reach the caller by reassigning these parameters.
    ''' </summary>
    Public Sub get_BeamAs_ByID(ByVal bid As String, ByRef astop As String, ByRef asbottom As String)

    End Sub

    Public Sub get_BeamDSN_ByID(ByVal bid As String, ByRef astop As String, ByRef asbottom As String, ByRef asv As String)

    End Sub

    Public Sub get_WallBeamDSN_ByID(ByVal wbid As Object, ByRef astop As String, ByRef asbottom As String, ByRef asv As String)
    End Sub

    Public Sub get_BeamCoord(ByRef j1 As List(Of String), ByRef j2 As List(Of String))

    End Sub

    Public Sub get_ColumnInfo(ByRef jt1Coord As List(Of String), ByRef jt2Coord As List(Of String), ByRef MdlFlr As List(Of String), ByRef MdlNo As List(Of String))

    End Sub

    Public Sub get_BeamMat(ByRef beammat As List(Of String))

    End Sub

    Public Sub get_ColumnMat(ByRef colmat As List(Of String))

    End Sub

    Public Sub get_ColumnJTID(ByRef jt1id As List(Of Integer), ByRef jt2id As List(Of Integer))

    End Sub

    Public Sub get_BraceJTID(ByRef jt1id As List(Of Integer), ByRef jt2id As List(Of Integer))

    End Sub

    Public Sub get_ColumnAsDsn(ByRef asx As List(Of String), ByRef asy As List(Of String), ByRef asvx As List(Of String), ByRef asvy As List(Of String))

    End Sub

    ''' <summary>
    ''' SecType is the only Integer output among Strings. Callers converting the String outputs to
    ''' numbers must handle text that does not parse.
    ''' </summary>
    Public Sub get_ColumnAsDsn_ByID(ByVal cid As String, ByRef asx As String, ByRef asy As String, ByRef asvx As String, ByRef asvy As String, ByRef ZYB As String, ByRef JKB As String, ByRef SecType As Integer, ByRef asCorner As String)

    End Sub

    Public Sub get_BraceDsn_ByID(ByVal cid As String, ByRef asx As String, ByRef asy As String, ByRef asvx As String, ByRef asvy As String, ByRef ZYB As String, ByRef JKB As String, ByRef SecType As Integer, ByRef asCorner As String)

    End Sub

    Public Sub get_BraceForceEmax(ByVal braceid As String, ByRef fmax As Double)

    End Sub

    Public Sub get_BraceMat(ByRef mat As List(Of String))

    End Sub

    Public Sub get_BraceCoord(ByRef coordi As List(Of String), ByRef coordj As List(Of String), ByRef lenth As List(Of Double))

    End Sub

    Public Sub get_BracePara(ByRef id As List(Of String), ByRef MdlNo As List(Of String), ByRef FlrNo As List(Of String))


    End Sub

    Public Sub get_LoadCaseID_earthquake(ByRef id As List(Of String))
    End Sub

    ''' <summary>
    ''' The seven input lists are ByVal, which copies only the reference: the method cannot rebind
    ''' the caller's variables, but any change to their contents would be visible to the caller.
    ''' dtlCalc_shapeval is ByRef, so the caller's variable itself may be replaced.
    ''' </summary>
    Public Sub MapSection_between_dtlCalc_and_dtlmodel(ByVal dtlCalc_modelnumber As List(Of String), ByVal dtlCalc_flrnumber As List(Of String),
                                                       ByVal dtlmodel_modelnumber As List(Of String), ByVal dtlmodel_bzc As List(Of String),
                                                       ByVal dtlmodel_shape As List(Of String),
                                                       ByVal dtlmodel_flr_bzc As List(Of String), ByRef dtlCalc_shapeval As List(Of String))

    End Sub


    Public Function AllIndexof(ByVal a As List(Of String), ByVal item As String)
        Return Nothing
    End Function

    Public Sub get_BeamInfonew(ByRef mdlno As List(Of String), ByRef flrno As List(Of String), ByRef j1coord As List(Of String), ByRef j2coord As List(Of String), ByRef id As List(Of String))

    End Sub

    Public Sub get_ColumnInfonew(ByRef mdlno As List(Of String), ByRef flrno As List(Of String), ByRef j1coord As List(Of String), ByRef j2coord As List(Of String), ByRef id As List(Of String))
    End Sub

    Public Sub get_WallInfo(ByRef ID As List(Of Integer), ByRef JtLB As List(Of String), ByRef JtRB As List(Of String), ByRef JtRT As List(Of String), ByRef JtLT As List(Of String),
                           ByRef MdlFlr As List(Of String), ByRef MdlNo As List(Of String))

    End Sub

    Public Sub GetAllWallID(ByRef TotID As List(Of Integer))

    End Sub

    ''' <summary>
    ''' The four corner outputs are ByRef Strings and the Boolean return is separate from them. A
    ''' caller testing only the return value still gets back whatever strings it passed in.
    ''' </summary>
    Public Function GetWallJTCoordByID(ByVal wallTotID As Integer, ByRef jtLb As String, ByRef jtRb As String, ByRef jtRt As String, ByRef jtLt As String) As Boolean
        Return True
    End Function

    Public Function GetWall_MdlFlr_ByTotID(ByVal TotID As Integer, ByRef mdlFlr As Integer) As Boolean
        Return True
    End Function

    Public Function GetWall_MdlNo_ByTotID(ByVal TotID As Integer, ByRef mdlNos As Integer) As Boolean
        Return True
    End Function

    Public Function GetWall_JTID_ByTotID(ByVal TotID As Integer, ByRef JtLB As Integer, ByRef JtRB As Integer, ByRef JtRT As Integer, ByRef JtLT As Integer) As Boolean
        Return True
    End Function

    Public Sub Get_Wall_JTID(ByRef JtLB As List(Of Integer), ByRef JtRB As List(Of Integer), ByRef JtRT As List(Of Integer), ByRef JtLT As List(Of Integer))
    End Sub

    Public Sub get_WallBeamInfo(ByRef ID As List(Of Integer), ByRef Jt1 As List(Of String), ByRef Jt2 As List(Of String), ByRef B As List(Of String), ByRef H As List(Of String),
                           ByRef MdlFlr As List(Of String), ByRef MdlNo As List(Of String))
    End Sub


    Public Sub get_tblRCColDsnbyID(ByVal ID As Integer, ByRef AsDsnT As String, ByRef AsDsnB As String)

    End Sub

    Public Sub get_tblRCWALLColDsnbyID(ByVal ID As Integer, ByRef Astotal As String, ByRef Asratio As String, ByRef ZYB As String)

    End Sub

    Public Sub get_tblRCBeamDsnbyID(ByVal ID As String, ByRef AsTop As String, ByRef AsBtm As String)

    End Sub

    ''' <summary>
    ''' val is a ByRef String, so any result must come back by reassigning val.
    ''' </summary>
    Public Sub get_ColumnForceByID(ByVal loadKind As Integer, ByVal TotID As String, ByRef val As String)

    End Sub

    Public Function getForceByVal(ByVal val As String, ByVal postion As Integer, ByVal forceKindIndex As Integer) As Double

    End Function
End Class
End Namespace
