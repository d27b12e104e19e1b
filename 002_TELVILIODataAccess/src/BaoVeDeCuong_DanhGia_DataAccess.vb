' Turns TELVILIOBaoVeDeCuong_DanhGia objects and plain IDs into SqlParameter arrays. It hands each
' array, with a stored procedure name, to Connect.ExecuteSP for writes and checks or to
' Connect.SelectTableSP for loads that return a DataTable. The class holds no fields, so calls
' share no state and can come in any order; any link between rows lives in the stored procedures.
' Two parallel sets exist: the first sends five values Danh_gia_cb1 to cb5, the second sends only
' Danh_gia_cb1. Every method catches an exception and throws it again, so failures reach the
' caller.
Imports Microsoft.VisualBasic

Imports System.Data.OracleClient
Imports TELVILIOConnect
Imports System.Data.SqlClient
Imports TELVILIO.Objects

Public Class BaoVeDeCuong_DanhGia_DataAccess

#Region "Đánh giá đơn vị"
    Public Function BaoVeDeCuong_DanhGia_Insert(ByVal obj As TELVILIOBaoVeDeCuong_DanhGia) As Integer
        Try
            ' VB array bounds are upper indexes, so arr(7) holds eight slots. Adding a parameter
            ' means raising this bound, or the new assignment throws IndexOutOfRangeException.
            Dim arr(7) As SqlParameter
            arr(0) = New SqlParameter("@ID_y_tuong_hoi_dong_de_cuong", obj.ID_y_tuong_hoi_dong_de_cuong)
            arr(1) = New SqlParameter("@Danh_gia_cb1", obj.Danh_gia_cb1)
            arr(2) = New SqlParameter("@Danh_gia_cb2", obj.Danh_gia_cb2)
            arr(3) = New SqlParameter("@Danh_gia_cb3", obj.Danh_gia_cb3)
            arr(4) = New SqlParameter("@Danh_gia_cb4", obj.Danh_gia_cb4)
            arr(5) = New SqlParameter("@Danh_gia_cb5", obj.Danh_gia_cb5)
            arr(6) = New SqlParameter("@Ket_luan_hoi_dong", obj.Ket_luan_hoi_dong)
            arr(7) = New SqlParameter("@Y_kien_hoi_dong", obj.Y_kien_hoi_dong)
            Return Connect.ExecuteSP("NCS_BaoVeDeCuong_DanhGia_Insert", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function BaoVeDeCuong_DanhGia_Update(ByVal obj As TELVILIOBaoVeDeCuong_DanhGia) As Integer
        Try
            Dim arr(8) As SqlParameter
            arr(0) = New SqlParameter("@ID_hoi_dong_danh_gia_de_cuong", obj.ID_hoi_dong_danh_gia_de_cuong)
            arr(1) = New SqlParameter("@ID_y_tuong_hoi_dong_de_cuong", obj.ID_y_tuong_hoi_dong_de_cuong)
            arr(2) = New SqlParameter("@Danh_gia_cb1", obj.Danh_gia_cb1)
            arr(3) = New SqlParameter("@Danh_gia_cb2", obj.Danh_gia_cb2)
            arr(4) = New SqlParameter("@Danh_gia_cb3", obj.Danh_gia_cb3)
            arr(5) = New SqlParameter("@Danh_gia_cb4", obj.Danh_gia_cb4)
            arr(6) = New SqlParameter("@Danh_gia_cb5", obj.Danh_gia_cb5)
            arr(7) = New SqlParameter("@Ket_luan_hoi_dong", obj.Ket_luan_hoi_dong)
            arr(8) = New SqlParameter("@Y_kien_hoi_dong", obj.Y_kien_hoi_dong)
            Return Connect.ExecuteSP("NCS_BaoVeDeCuong_DanhGia_Update", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Bất cứ khi nào update bản y tưởng, bản đánh giá và bảng đánh giá hội đồng sẽ được xoá theo để cập nhật dữ liệu mới. Do đó xoá bản y tưởng sẽ xoá luôn bản đánh giá, xoá bản đánh giá sẽ xoá luôn cả bảng đánh giá hội đồng.
    ''' </summary>
    Public Function BaoVeDeCuong_DanhGia_Delete(ByVal ID_hoi_dong_danh_gia_de_cuong As Integer) As Integer
        Try
            Dim arr(0) As SqlParameter
            arr(0) = New SqlParameter("@ID_hoi_dong_danh_gia_de_cuong", ID_hoi_dong_danh_gia_de_cuong)
            Return Connect.ExecuteSP("NCS_BaoVeDeCuong_DanhGia_Delete", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function BaoVeDeCuong_DanhGia_Load(ByVal ID_sv As Integer) As DataTable
        Try
            Dim arr(0) As SqlParameter
            arr(0) = New SqlParameter("@ID_sv", ID_sv)
            Return Connect.SelectTableSP("NCS_BaoVeDeCuong_DanhGia_Load", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The Boolean comes from ExecuteSP's result. If that result is numeric, VB's implicit
    ''' conversion turns 0 into False and any other number into True.
    ''' </summary>
    Public Function BaoVeDeCuong_DanhGia_HoiDong_CheckDanhGia(ByVal ID_sv As Integer) As Boolean
        Try
            Dim arr(0) As SqlParameter
            arr(0) = New SqlParameter("@ID_sv", ID_sv)
            Return Connect.ExecuteSP("NCS_BaoVeDeCuong_DanhGia_HoiDong_CheckDanhGia", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function


#End Region

#Region "Đánh giá bảo mật"
    ''' <summary>
    ''' Sends four parameters, arr(3): the key, Danh_gia_cb1, Ket_luan_hoi_dong and Y_kien_hoi_dong.
    ''' Danh_gia_cb2 to cb5 on the passed object are not read here.
    ''' </summary>
    Public Function BaoVeDeCuong_DanhGia_HoiDongKin_Insert(obj As TELVILIOBaoVeDeCuong_DanhGia) As Integer
        Try
            Dim arr(3) As SqlParameter
            arr(0) = New SqlParameter("@ID_y_tuong_hoi_dong_de_cuong", obj.ID_y_tuong_hoi_dong_de_cuong)
            arr(1) = New SqlParameter("@Danh_gia_cb1", obj.Danh_gia_cb1)
            arr(2) = New SqlParameter("@Ket_luan_hoi_dong", obj.Ket_luan_hoi_dong)
            arr(3) = New SqlParameter("@Y_kien_hoi_dong", obj.Y_kien_hoi_dong)
            Return Connect.ExecuteSP("NCS_BaoVeDeCuong_DanhGia_HoiDongKin_Insert", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function BaoVeDeCuong_DanhGia_HoiDongKin_Update(obj As TELVILIOBaoVeDeCuong_DanhGia) As Integer
        Try
            Dim arr(4) As SqlParameter
            arr(0) = New SqlParameter("@ID_hoi_dong_danh_gia_de_cuong", obj.ID_hoi_dong_danh_gia_de_cuong)
            arr(1) = New SqlParameter("@ID_y_tuong_hoi_dong_de_cuong", obj.ID_y_tuong_hoi_dong_de_cuong)
            arr(2) = New SqlParameter("@Danh_gia_cb1", obj.Danh_gia_cb1)
            arr(3) = New SqlParameter("@Ket_luan_hoi_dong", obj.Ket_luan_hoi_dong)
            arr(4) = New SqlParameter("@Y_kien_hoi_dong", obj.Y_kien_hoi_dong)
            Return Connect.ExecuteSP("NCS_BaoVeDeCuong_DanhGia_HoiDongKin_Update", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Takes the same single parameter as BaoVeDeCuong_DanhGia_Delete but runs the HoiDongKin
    ''' stored procedure instead.
    ''' </summary>
    Public Function BaoVeDeCuong_DanhGia_HoiDongKin_Delete(ByVal ID_hoi_dong_danh_gia_de_cuong As Integer) As Integer
        Try
            Dim arr(0) As SqlParameter
            arr(0) = New SqlParameter("@ID_hoi_dong_danh_gia_de_cuong", ID_hoi_dong_danh_gia_de_cuong)
            Return Connect.ExecuteSP("NCS_BaoVeDeCuong_DanhGia_HoiDongKin_Delete", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function BaoVeDeCuong_DanhGia_HoiDongKin_Load(ByVal ID_sv As Integer) As DataTable
        Try
            Dim arr(0) As SqlParameter
            arr(0) = New SqlParameter("@ID_sv", ID_sv)
            Return Connect.SelectTableSP("NCS_BaoVeDeCuong_DanhGia_HoiDongKin_Load", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Converts ExecuteSP's result to Boolean in the same way as
    ''' BaoVeDeCuong_DanhGia_HoiDong_CheckDanhGia, against the HoiDongKin procedure.
    ''' </summary>
    Public Function BaoVeDeCuong_DanhGia_HoiDongKin_CheckDanhGia(ByVal ID_sv As Integer) As Boolean
        Try
            Dim arr(0) As SqlParameter
            arr(0) = New SqlParameter("@ID_sv", ID_sv)
            Return Connect.ExecuteSP("NCS_BaoVeDeCuong_DanhGia_HoiDongKin_CheckDanhGia", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

End Class
