''' <summary>
''' Holds one electricity-and-water record for a KTX room in a given Thang, Ky and Nam_hoc, with
''' meter readings, exemption readings, amounts and lock flags, as plain backing fields behind
''' public properties. No property validates, derives or cross-checks anything, so callers fill each
''' field and keep them consistent.
''' </summary>
Public Class SoDienNuoc
    Public Sub New()
        ' Boolean fields already default to False, so a new object starts with both replacement
        ' flags False, every Integer at 0 and Nam_hoc as Nothing.
        Thay_dong_ho_dien = False
        Thay_dong_ho_nuoc = False
    End Sub
    'ID điện nước
    Private _ID_dien_nuoc As Integer
    ''' <summary>
    ''' Any Integer is accepted, including 0 and negatives; nothing here checks uniqueness.
    ''' </summary>
    Public Property ID_dien_nuoc() As Integer
        Get
            Return _ID_dien_nuoc
        End Get
        Set(value As Integer)
            _ID_dien_nuoc = value
        End Set
    End Property
    'ID phòng ktx
    Private _ID_phong_KTX As Integer
    Public Property ID_phong_KTX() As Integer
        Get
            Return _ID_phong_KTX
        End Get
        Set(value As Integer)
            _ID_phong_KTX = value
        End Set
    End Property
    'Tháng
    Private _Thang As Integer
    ''' <summary>
    ''' Neither Thang nor Ky is range-checked, so a value such as 13 is stored as given.
    ''' </summary>
    Public Property Thang() As Integer
        Get
            Return _Thang
        End Get
        Set(value As Integer)
            _Thang = value
        End Set
    End Property
    'Kỳ
    Private _Ky As Integer
    Public Property Ky() As Integer
        Get
            Return _Ky
        End Get
        Set(value As Integer)
            _Ky = value
        End Set
    End Property
    'Năm học
    Private _Nam_hoc As String
    ''' <summary>
    ''' Stays Nothing until assigned, so code that formats or compares it must allow for Nothing.
    ''' </summary>
    Public Property Nam_hoc() As String
        Get
            Return _Nam_hoc
        End Get
        Set(value As String)
            _Nam_hoc = value
        End Set
    End Property
    'Chỉ số điện tháng này
    Private _Chi_so_dien_thang_nay As Integer
    ''' <summary>
    ''' Chi_so_dien_thang_nay and Chi_so_dien are stored independently and no difference is computed
    ''' here; a usage such as 1250 minus 1200 giving 50 must be worked out by the caller.
    ''' </summary>
    Public Property Chi_so_dien_thang_nay() As Integer
        Get
            Return _Chi_so_dien_thang_nay
        End Get
        Set(value As Integer)
            _Chi_so_dien_thang_nay = value
        End Set
    End Property
    'Chỉ số điện
    Private _Chi_so_dien As Integer
    Public Property Chi_so_dien() As Integer
        Get
            Return _Chi_so_dien
        End Get
        Set(value As Integer)
            _Chi_so_dien = value
        End Set
    End Property
    'Chỉ số nước tháng này
    Private _Chi_so_nuoc_thang_nay As Integer
    ''' <summary>
    ''' The water readings follow the same pattern as the electricity pair, with no link between the
    ''' two values.
    ''' </summary>
    Public Property Chi_so_nuoc_thang_nay() As Integer
        Get
            Return _Chi_so_nuoc_thang_nay
        End Get
        Set(value As Integer)
            _Chi_so_nuoc_thang_nay = value
        End Set
    End Property
    'Chỉ số nước
    Private _Chi_so_nuoc As Integer
    Public Property Chi_so_nuoc() As Integer
        Get
            Return _Chi_so_nuoc
        End Get
        Set(value As Integer)
            _Chi_so_nuoc = value
        End Set
    End Property
    'Tiền điện
    Private _Tien_dien As Integer
    ''' <summary>
    ''' Amounts are whole Integers; Tong_tien is not kept equal to Tien_dien plus Tien_nuoc, so
    ''' setting Tien_dien to 30000 leaves Tong_tien unchanged until the caller also sets it.
    ''' </summary>
    Public Property Tien_dien() As Integer
        Get
            Return _Tien_dien
        End Get
        Set(value As Integer)
            _Tien_dien = value
        End Set
    End Property
    'Tiền nước
    Private _Tien_nuoc As Integer
    Public Property Tien_nuoc() As Integer
        Get
            Return _Tien_nuoc
        End Get
        Set(value As Integer)
            _Tien_nuoc = value
        End Set
    End Property
    'Tổng tiền
    Private _Tong_tien As Integer
    Public Property Tong_tien() As Integer
        Get
            Return _Tong_tien
        End Get
        Set(value As Integer)
            _Tong_tien = value
        End Set
    End Property
    'Khóa bởi KTX
    Private _KTX_Locked As Boolean
    ''' <summary>
    ''' KTX_Locked and KHTC_Locked are only stored flags; no setter in this class reads them, so
    ''' values still change while either is True.
    ''' </summary>
    Public Property KTX_Locked() As Boolean
        Get
            Return _KTX_Locked
        End Get
        Set(value As Boolean)
            _KTX_Locked = value
        End Set
    End Property
    'Khóa bởi KHTC
    Private _KHTC_Locked As Boolean
    Public Property KHTC_Locked() As Boolean
        Get
            Return _KHTC_Locked
        End Get
        Set(value As Boolean)
            _KHTC_Locked = value
        End Set
    End Property
    'Chỉ số điện miễn giảm đối tượng
    Private _Chi_so_dien_mien_giam_doi_tuong As Integer
    ''' <summary>
    ''' The four exemption readings are separate Integers with no bound against the matching meter
    ''' readings, so an exemption larger than the reading is accepted.
    ''' </summary>
    Public Property Chi_so_dien_mien_giam_doi_tuong() As Integer
        Get
            Return _Chi_so_dien_mien_giam_doi_tuong
        End Get
        Set(value As Integer)
            _Chi_so_dien_mien_giam_doi_tuong = value
        End Set
    End Property
    'Chi số nước miễn giảm đối tượng
    Private _Chi_so_nuoc_mien_giam_doi_tuong As Integer
    Public Property Chi_so_nuoc_mien_giam_doi_tuong() As Integer
        Get
            Return _Chi_so_nuoc_mien_giam_doi_tuong
        End Get
        Set(value As Integer)
            _Chi_so_nuoc_mien_giam_doi_tuong = value
        End Set
    End Property
    'So dien mien giam
    Private _Chi_so_dien_mien_giam As Integer
    Public Property Chi_so_dien_mien_giam() As Integer
        Get
            Return _Chi_so_dien_mien_giam
        End Get
        Set(value As Integer)
            _Chi_so_dien_mien_giam = value
        End Set
    End Property
    'So nuoc mien giam
    Private _Chi_so_nuoc_mien_giam As Integer
    Public Property Chi_so_nuoc_mien_giam() As Integer
        Get
            Return _Chi_so_nuoc_mien_giam
        End Get
        Set(value As Integer)
            _Chi_so_nuoc_mien_giam = value
        End Set
    End Property
    'Thay đòng hồ điện
    Private _Thay_dong_ho_dien As Boolean
    ''' <summary>
    ''' Starts False from the constructor and changes only when a caller sets it.
    ''' </summary>
    Public Property Thay_dong_ho_dien() As Boolean
        Get
            Return _Thay_dong_ho_dien
        End Get
        Set(value As Boolean)
            _Thay_dong_ho_dien = value
        End Set
    End Property
    'Thay đồng hồ nước
    Private _Thay_dong_ho_nuoc As Boolean
    Public Property Thay_dong_ho_nuoc() As Boolean
        Get
            Return _Thay_dong_ho_nuoc
        End Get
        Set(value As Boolean)
            _Thay_dong_ho_nuoc = value
        End Set
    End Property
End Class
