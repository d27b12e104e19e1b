''' <summary>
''' A dormitory room, and a student's stay in it for a term.
''' </summary>
Public Class PhongKyTucXa
    ''' <summary>
    ''' Fields from ID_phong_ktx through Ghi_chu hold the room and its term; the fields after them
    ''' hold one student's stay in that room.
    ''' </summary>
    Public Property ID_phong_ktx As Integer
    Public Property ID_co_so As Integer
    Public Property ID_nha_ktx As Integer
    Public Property ID_tang As Integer
    Public Property So_phong_ktx As String
    Public Property Suc_chua As Integer
    Public Property Thiet_bi As String
    Public Property ID_gioi_tinh As Integer
    Public Property Nam_hoc As String
    Public Property Hoc_ky As Integer
    Public Property Ghi_chu As String
    ''' <summary>
    ''' Ngay_nhap_phong and Ngay_tra_phong are non-nullable Date values, so a stay that has not
    ''' ended can hold only Date's default value, not Nothing.
    ''' </summary>
    Public Property Ngay_nhap_phong As Date
    Public Property Ngay_tra_phong As Date
    Public Property Ghi_chu_nhap_phong As String
    Public Property Ghi_chu_tra_phong As String
    Public Property Dang_o_KTX As Boolean
    Public Property So_thang_da_o As Integer
End Class
