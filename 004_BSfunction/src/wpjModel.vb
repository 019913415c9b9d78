''' <summary>
''' The parsed wpj design report that wpjObject reads (its bso). Every list is indexed by member:
''' the i-th entries of col_list, mesh_col and Part_list_Col belong to the same column, those of
''' Wall_list, mesh_Wall, Wall_part_list and part_list_Wa to the same wall, those of bm_list and
''' Part_list_Beam to the same beam. story_list holds the storeys.
''' </summary>
Public Class wpjModel
    Public col_list As New List(Of wpjColumn)
    Public mesh_col As New List(Of wpjMesh)
    Public Part_list_Col As New List(Of wpjColumnPart)
    Public Wall_list As New List(Of wpjWall)
    Public mesh_Wall As New List(Of wpjMesh)
    Public Wall_part_list As New List(Of wpjWallPart)
    Public part_list_Wa As New List(Of wpjWallPart)
    Public bm_list As New List(Of wpjBeam)
    Public Part_list_Beam As New List(Of wpjBeamPart)
    Public story_list As New List(Of wpjStory)
End Class

''' <summary>
''' A column: its number and its height (mm).
''' </summary>
Public Class wpjColumn
    Public col_id As String
    Public height As Double
End Class

''' <summary>
''' A wall: its number, the storey key (kernal_d_max) it is matched to story_list by, and its
''' start and end joints jt_i, jt_j.
''' </summary>
Public Class wpjWall
    Public Wall_id As String
    Public kernal_d_max As Double
    Public jt_i, jt_j As Integer
End Class

''' <summary>
''' A beam: its number.
''' </summary>
Public Class wpjBeam
    Public bm_id As String
End Class

''' <summary>
''' A storey: its key (kernal_d_max) and height h (mm).
''' </summary>
Public Class wpjStory
    Public kernal_d_max As Double
    Public h As Double
End Class

''' <summary>
''' The section mesh of a member: section perimeter dxzc, height high and length len.
''' </summary>
Public Class wpjMesh
    Public dxzc As Double
    Public high As Double
    Public len As Double
End Class

''' <summary>
''' The design result of a column (Column_part_kz); Nothing when the report has none.
''' </summary>
Public Class wpjColumnPart
    Public Column_part_kz As wpjColumnKz
End Class

''' <summary>
''' Column design values: longitudinal rebar zxpj, stirrups gj (X) and gjb (Y) at spacing gjj,
''' section width and height, concrete grade, shear capacities rv_nz_x/rv_nz_y, design shears
''' shearX/shearY and the largest and smallest end moments m_max/m_min (kN.m).
''' </summary>
Public Class wpjColumnKz
    Public zxpj, gj, gjb, gjj As Double
    Public width, height As Double
    Public concrete_level As Double
    Public rv_nz_x, rv_nz_y As Double
    Public shearX, shearY As Double
    Public m_max, m_min As Double
End Class

''' <summary>
''' The records of a wall: its design result Wall_kz (in Wall_part_list) or its material record
''' Wall_part_kz (in part_list_Wa); each Nothing when the report has none.
''' </summary>
Public Class wpjWallPart
    Public Wall_kz As wpjWallKz
    Public Wall_part_kz As wpjWallKz
End Class

''' <summary>
''' Wall design values: web reinforcement wryxcpj, wryxcgj and wryxcgjb, thickness, shear
''' capacities rv_nz_x/rv_nz_y, concrete grade and the largest and smallest moments m_max/m_min.
''' </summary>
Public Class wpjWallKz
    Public wryxcpj, wryxcgj, wryxcgjb As Double
    Public thick As Double
    Public rv_nz_x, rv_nz_y As Double
    Public concrete_level As Double
    Public m_max, m_min As Double
End Class

''' <summary>
''' The design result of a beam (beam_part_kz); Nothing when the report has none.
''' </summary>
Public Class wpjBeamPart
    Public beam_part_kz As wpjBeamKz
End Class

''' <summary>
''' Beam design values: stirrup text zbhgj1 (such as "d8@100"), stirrup area gj and width.
''' </summary>
Public Class wpjBeamKz
    Public zbhgj1 As String
    Public gj As Double
    Public width As Double
End Class
