Namespace yjk_out
''' <summary>
''' Extreme standard internal forces of one column (wwnl axial block): the MAX and MIN of dead (DL),
''' live (LL) and X/Y seismic (EX/EY) load. 0 means not yet read.
''' </summary>
Public Class dxljnlbzzType
    Public DL_MAX, DL_MIN As Double
    Public LL_MAX, LL_MIN As Double
    Public EX_MAX, EX_MIN As Double
    Public EY_MAX, EY_MIN As Double
End Class

''' <summary>
''' Extreme standard internal forces of one wall (wwnl shear and combination blocks): shears QX/QY,
''' axial forces N and moments M under dead (DL), live (LL) and seismic (EX, EY, EXEY) load, and
''' the combined seismic values (EXEYCHM, X plus 0.7 Y and Y plus 0.3 X). 0 means not yet read.
''' </summary>
Public Class dqnlbzzType
    Public QX_DL_MAX, QX_DL_MIN, QY_DL_MAX, QY_DL_MIN As Double
    Public QX_LL_MAX, QX_LL_MIN, QY_LL_MAX, QY_LL_MIN As Double
    Public QX_EX_MAX, QX_EX_MIN, QY_EY_MAX, QY_EY_MIN As Double
    Public N_DL_MAX, N_DL_MIN, M_DL_MAX, M_DL_MIN As Double
    Public N_LL_MAX, N_LL_MIN, M_LL_MAX, M_LL_MIN As Double
    Public NQX_EXEY_MAX, NQY_EXEY_MAX, MQX_EXEY_MAX, MQX_EXEY_MIN, MQY_EXEY_MAX As Double
    Public NQX_EXEYCHM_MAX, NQY_EXEYCHM_MAX, MQX_EXEYCHM_MAX, MQY_EXEYCHM_MAX As Double
End Class
End Namespace
