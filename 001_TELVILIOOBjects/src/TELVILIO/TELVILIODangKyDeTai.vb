' Three independent data classes with no logic beyond one constructor. Two hold only
' auto-implemented properties, and the third seeds both ends of its date range to Date.MinValue on
' construction.
Imports TELVILIO.OBjects
Namespace Global.TELVILIO
Public Class HoiDongDeTaiMaster
    Public Property Id_sv As String
    Public Property So_qd As String
    Public Property Ngay_qd As Date
    Public Property Thoi_gian As Date
    Public Property Id_phong As Integer 
    'P phong tại trường hay tai phòng thuc tap khi can bo xuong tân xuong
End Class
Public Class HoiDongDeTaiDetail
    Public Property Id_hoi_dong As Integer
    Public Property Ma_cb As String
    Public Property Id_chuc_danh As Integer
End Class
Public Class TELVILIODangKyDeTai
    Public Property ID_sv As String
    Public Property Nam_hoc As String
    Public Property Ten_de_tai As String
    Public Property Ten_de_tai_Eng As String
    Public Property Ma_cb1 As String
    Public Property Lan_xet As Integer
    Public Property ID_dia_diem As Integer
    Public Property ID_phong As Integer 'phong day de tai
    Public Property Tu_ngay As Date
    Public Property Den_ngay As Date

    ''' <summary>
    ''' Date.MinValue equals a Date's default value, so this only makes the default explicit;
    ''' callers can compare against Date.MinValue to detect a range end that was never set.
    ''' </summary>
    Sub New()
        Tu_ngay = Date.MinValue
        Den_ngay = Date.MinValue
    End Sub
End Class
End Namespace
