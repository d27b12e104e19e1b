''' <summary>
''' Holds one record with many fields in private fields behind read/write properties that store and
''' return values unchanged. No property validates, converts or updates another. Because the fields
''' have no initializers, Integers start at 0, Booleans at False and Strings at Nothing. Ngay_thu,
''' Trang_thai_xuat_HD, ID_co_so and So_phieu_Group are Nullable and start as Nothing, which lets a
''' caller tell an unassigned value from 0 or False. Properties can be set in any order.
''' </summary>
Public Class TELVILIOBienLaiThuKhac

#Region " Public Properties "
    Private _ID_bien_lai As Integer
    Public Property ID_bien_lai() As Integer
        Get
            Return Me._ID_bien_lai
        End Get
        Set(ByVal value As Integer)
            Me._ID_bien_lai = value
        End Set
    End Property

    Private _Hoc_ky As Integer
    Public Property Hoc_ky() As Integer
        Get
            Return Me._Hoc_ky
        End Get
        Set(ByVal value As Integer)
            Me._Hoc_ky = value
        End Set
    End Property

    ''' <summary>
    ''' This reads Nothing until set, like every String property here, so string methods called on
    ''' an unset value throw NullReferenceException.
    ''' </summary>
    Private _Nam_hoc As String
    Public Property Nam_hoc() As String
        Get
            Return Me._Nam_hoc
        End Get
        Set(ByVal value As String)
            Me._Nam_hoc = value
        End Set
    End Property

    ''' <summary>
    ''' Dot_thu and Lan_thu are independent Integers starting at 0, and no range or order between
    ''' them is enforced.
    ''' </summary>
    Private _Dot_thu As Integer
    Public Property Dot_thu() As Integer
        Get
            Return Me._Dot_thu
        End Get
        Set(ByVal value As Integer)
            Me._Dot_thu = value
        End Set
    End Property

    Private _Lan_thu As Integer
    Public Property Lan_thu() As Integer
        Get
            Return Me._Lan_thu
        End Get
        Set(ByVal value As Integer)
            Me._Lan_thu = value
        End Set
    End Property

    Private _ID_sv As String
    Public Property ID_sv() As String
        Get
            Return Me._ID_sv
        End Get
        Set(ByVal value As String)
            Me._ID_sv = value
        End Set
    End Property

    ''' <summary>
    ''' This is a plain Boolean, so False cannot be told apart from never assigned.
    ''' </summary>
    Private _Thu_chi As Boolean
    Public Property Thu_chi() As Boolean
        Get
            Return Me._Thu_chi
        End Get
        Set(ByVal value As Boolean)
            Me._Thu_chi = value
        End Set
    End Property

    ''' <summary>
    ''' So_phieu, so_phieu_header, So_phieu_main and So_phieu_Group are four separate fields of
    ''' three types. None is built from the others, so a caller that changes one must update the
    ''' rest itself.
    ''' </summary>
    Private _So_phieu As String
    Public Property So_phieu() As String
        Get
            Return Me._So_phieu
        End Get
        Set(ByVal value As String)
            Me._So_phieu = value
        End Set
    End Property

    ''' <summary>
    ''' Reads Nothing until set.
    ''' </summary>
    Private _Ngay_thu As Date?
    ''' <summary>
    ''' This is Nullable, unlike the DateTime properties in the other classes here, so HasValue
    ''' separates a missing date from any real one, including DateTime.MinValue.
    ''' </summary>
    Public Property Ngay_thu() As Date?
        Get
            Return Me._Ngay_thu
        End Get
        Set(ByVal value As Date?)
            Me._Ngay_thu = value
        End Set
    End Property

    Private _Noi_dung As String
    Public Property Noi_dung() As String
        Get
            Return Me._Noi_dung
        End Get
        Set(ByVal value As String)
            Me._Noi_dung = value
        End Set
    End Property

    ''' <summary>
    ''' This is an Integer, so the largest storable amount is 2,147,483,647 and fractional amounts
    ''' are not kept.
    ''' </summary>
    Private _So_tien As Integer
    Public Property So_tien() As Integer
        Get
            Return Me._So_tien
        End Get
        Set(ByVal value As Integer)
            Me._So_tien = value
        End Set
    End Property

    ''' <summary>
    ''' This is stored apart from So_tien, and changing So_tien does not update this text, so the
    ''' two can disagree.
    ''' </summary>
    Private _So_tien_chu As String
    Public Property So_tien_chu() As String
        Get
            Return Me._So_tien_chu
        End Get
        Set(ByVal value As String)
            Me._So_tien_chu = value
        End Set
    End Property

    Private _Ngoai_te As String
    Public Property Ngoai_te() As String
        Get
            Return Me._Ngoai_te
        End Get
        Set(ByVal value As String)
            Me._Ngoai_te = value
        End Set
    End Property

    ''' <summary>
    ''' Huy_phieu, Nguoi_huy and Nguoi_sua_phieu are independent, and setting Huy_phieu to True does
    ''' not fill Nguoi_huy.
    ''' </summary>
    Private _Huy_phieu As Boolean
    Public Property Huy_phieu() As Boolean
        Get
            Return Me._Huy_phieu
        End Get
        Set(ByVal value As Boolean)
            Me._Huy_phieu = value
        End Set
    End Property

    Private _Ghi_chu As String
    Public Property Ghi_chu() As String
        Get
            Return Me._Ghi_chu
        End Get
        Set(ByVal value As String)
            Me._Ghi_chu = value
        End Set
    End Property

    Private _Nguoi_thu As String
    Public Property Nguoi_thu() As String
        Get
            Return Me._Nguoi_thu
        End Get
        Set(ByVal value As String)
            Me._Nguoi_thu = value
        End Set
    End Property

    ''' <summary>
    ''' Printed is only a stored flag, and nothing in this class sets it.
    ''' </summary>
    Private _Printed As Boolean
    Public Property Printed() As Boolean
        Get
            Return Me._Printed
        End Get
        Set(ByVal value As Boolean)
            Me._Printed = value
        End Set
    End Property

    Private _Gian_thu As Boolean
    Public Property Gian_thu() As Boolean
        Get
            Return Me._Gian_thu
        End Get
        Set(ByVal value As Boolean)
            Me._Gian_thu = value
        End Set
    End Property

    ''' <summary>
    ''' The lowercase first letter is kept as declared. VB callers may use any casing, but
    ''' reflection or name-based binding needs so_phieu_header exactly.
    ''' </summary>
    Private _so_phieu_header As String
    Public Property so_phieu_header() As String
        Get
            Return Me._so_phieu_header
        End Get
        Set(ByVal value As String)
            Me._so_phieu_header = value
        End Set
    End Property

    ''' <summary>
    ''' ID_loai, Loai_thu and Hinh_thuc_thu accept any Integer, and this class defines no allowed
    ''' set of values.
    ''' </summary>
    Private _ID_loai As Integer
    Public Property ID_loai() As Integer
        Get
            Return Me._ID_loai
        End Get
        Set(ByVal value As Integer)
            Me._ID_loai = value
        End Set
    End Property

    Private _Ma_don_hang As Integer
    Public Property Ma_don_hang() As Integer
        Get
            Return Me._Ma_don_hang
        End Get
        Set(ByVal value As Integer)
            Me._Ma_don_hang = value
        End Set
    End Property

    Private _So_phieu_main As Integer
    Public Property So_phieu_main() As Integer
        Get
            Return Me._So_phieu_main
        End Get
        Set(ByVal value As Integer)
            Me._So_phieu_main = value
        End Set
    End Property

    ''' <summary>
    ''' This is an Integer, not a Boolean, so any number is stored, and this class gives no meaning
    ''' to its values.
    ''' </summary>
    Private _Hoc_lai As Integer
    Public Property Hoc_lai() As Integer
        Get
            Return Me._Hoc_lai
        End Get
        Set(ByVal value As Integer)
            Me._Hoc_lai = value
        End Set
    End Property

    ''' <summary>
    ''' This is stored as given, and no signing or checking of the value happens here.
    ''' </summary>
    Private _Signature As String
    Public Property Signature() As String
        Get
            Return Me._Signature
        End Get
        Set(ByVal value As String)
            Me._Signature = value
        End Set
    End Property

    Private _Hinh_thuc_thu As Integer
    Public Property Hinh_thuc_thu() As Integer
        Get
            Return Me._Hinh_thuc_thu
        End Get
        Set(ByVal value As Integer)
            Me._Hinh_thuc_thu = value
        End Set
    End Property

    Private _Nguoi_huy As String
    Public Property Nguoi_huy() As String
        Get
            Return Me._Nguoi_huy
        End Get
        Set(ByVal value As String)
            Me._Nguoi_huy = value
        End Set
    End Property

    Private _Nguoi_sua_phieu As String
    Public Property Nguoi_sua_phieu() As String
        Get
            Return Me._Nguoi_sua_phieu
        End Get
        Set(ByVal value As String)
            Me._Nguoi_sua_phieu = value
        End Set
    End Property

    ''' <summary>
    ''' Chi_tu_hoa_don and Hoa_don_chi are independent, and a True flag does not require Hoa_don_chi
    ''' to be set.
    ''' </summary>
    Private _Chi_tu_hoa_don As Boolean
    Public Property Chi_tu_hoa_don() As Boolean
        Get
            Return Me._Chi_tu_hoa_don
        End Get
        Set(ByVal value As Boolean)
            Me._Chi_tu_hoa_don = value
        End Set
    End Property

    Private _Hoa_don_chi As String
    Public Property Hoa_don_chi() As String
        Get
            Return Me._Hoa_don_chi
        End Get
        Set(ByVal value As String)
            Me._Hoa_don_chi = value
        End Set
    End Property

    ''' <summary>
    ''' ID_thi_sinh is an Integer while ID_sv is a String. Both can be set on the same object, and
    ''' nothing checks which one applies.
    ''' </summary>
    Private _ID_thi_sinh As Integer
    Public Property ID_thi_sinh() As Integer
        Get
            Return Me._ID_thi_sinh
        End Get
        Set(ByVal value As Integer)
            Me._ID_thi_sinh = value
        End Set
    End Property

    Private _Nam_tuyen_sinh As Integer
    Public Property Nam_tuyen_sinh() As Integer
        Get
            Return Me._Nam_tuyen_sinh
        End Get
        Set(ByVal value As Integer)
            Me._Nam_tuyen_sinh = value
        End Set
    End Property

    Private _Nhap_hoc As Boolean
    Public Property Nhap_hoc() As Boolean
        Get
            Return Me._Nhap_hoc
        End Get
        Set(ByVal value As Boolean)
            Me._Nhap_hoc = value
        End Set
    End Property

    Private _Loai_thu As Integer
    Public Property Loai_thu() As Integer
        Get
            Return Me._Loai_thu
        End Get
        Set(ByVal value As Integer)
            Me._Loai_thu = value
        End Set
    End Property

    ''' <summary>
    ''' This has three states: Nothing when unassigned, and True or False once set. Reading .Value
    ''' while it is Nothing throws InvalidOperationException.
    ''' </summary>
    Private _Trang_thai_xuat_HD As Nullable(Of Boolean)
    Public Property Trang_thai_xuat_HD() As Nullable(Of Boolean)
        Get
            Return Me._Trang_thai_xuat_HD
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            Me._Trang_thai_xuat_HD = value
        End Set
    End Property

    ''' <summary>
    ''' This is Nothing when unassigned, so 0 is a real value here rather than a default. Use
    ''' GetValueOrDefault, or check HasValue before reading .Value.
    ''' </summary>
    Private _ID_co_so As Nullable(Of Integer)
    Public Property ID_co_so() As Nullable(Of Integer)
        Get
            Return Me._ID_co_so
        End Get
        Set(ByVal value As Nullable(Of Integer))
            Me._ID_co_so = value
        End Set
    End Property

    ''' <summary>
    ''' This is Nullable like ID_co_so, whereas So_phieu_main is a plain Integer that reads 0 when
    ''' unset.
    ''' </summary>
    Private _So_phieu_Group As Nullable(Of Integer)
    Public Property So_phieu_Group() As Nullable(Of Integer)
        Get
            Return Me._So_phieu_Group
        End Get
        Set(ByVal value As Nullable(Of Integer))
            Me._So_phieu_Group = value
        End Set
    End Property

#End Region


End Class
