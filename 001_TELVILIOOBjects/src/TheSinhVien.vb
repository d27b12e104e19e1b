''' <summary>
''' Adds student-card data to what TELVILIODanhSachSinhVien provides, each value a plain field
''' behind a property that has no access modifier and is therefore Public.
''' </summary>
Public Class TheSinhVien
    Inherits TELVILIODanhSachSinhVien
    'Class kế thừa TELVILIODanhSachSinhVien
    'ID thẻ SV
    Dim _ID_the_sv As Integer = 0
    Property ID_the_sv() As Integer
        Get
            Return _ID_the_sv
        End Get
        Set(ByVal value As Integer)
            _ID_the_sv = value
        End Set
    End Property

    'Ngày cấp thẻ sv
    Dim _Ngay_cap_the_sv As Date = Nothing
    ''' <summary>
    ''' Date is a value type, so Nothing here stores Date.MinValue; an unset date reads as that
    ''' value, not as null.
    ''' </summary>
    Property Ngay_cap_the_sv() As Date
        Get
            Return _Ngay_cap_the_sv
        End Get
        Set(ByVal value As Date)
            _Ngay_cap_the_sv = value
        End Set
    End Property

    'Xin cấp lại thẻ sv
    Dim _Xin_cap_lai_the_sv As Boolean = False
    ''' <summary>
    ''' Setting this flag does not fill Ngay_xin_cap_lai_the_sv; both must be set together.
    ''' </summary>
    Property Xin_cap_lai_the_sv() As Boolean
        Get
            Return _Xin_cap_lai_the_sv
        End Get
        Set(ByVal value As Boolean)
            _Xin_cap_lai_the_sv = value
        End Set
    End Property

    'Ngày xin cấp lại thẻ sv
    Dim _Ngay_xin_cap_lai_the_sv As Date = Nothing
    Property Ngay_xin_cap_lai_the_sv() As Date
        Get
            Return _Ngay_xin_cap_lai_the_sv
        End Get
        Set(ByVal value As Date)
            _Ngay_xin_cap_lai_the_sv = value
        End Set
    End Property

End Class
