' Provides five reports, each returned as a DataTable by Connect.SelectTableSP from one stored
' procedure whose only parameter is the Nam_hoc string. The methods share no state and differ only
' in the procedure name they run, so a new report follows the same pattern. Any exception is
' rethrown to the caller.
Imports System.Data.SqlClient
Imports TELVILIO.Objects
Imports TELVILIOConnect

Public Class ThongKeGioGiang_HoiDong_DataAccess
    Public Function ThongKe_NhiemVuGiangDay(Nam_hoc As String) As DataTable
        Try
            ' Dim parrms(0) gives a one-slot array at index 0, holding the only parameter these
            ' procedures receive.
            Dim parrms(0) As sqlparameter
            parrms(0) = New sqlparameter("@Nam_hoc", Nam_hoc)
            Return Connect.SelectTableSP("MARK_ThongKe_NhiemVuGiangDay", parrms)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function ThongKe_HuongDan_NhanXetLuanVan(Nam_hoc As String) As DataTable
        Try
            Dim parrms(0) As SqlParameter
            parrms(0) = New SqlParameter("@Nam_hoc", Nam_hoc)
            Return Connect.SelectTableSP("MARK_ThongKe_HuongDan_NhanXetLuanVan", parrms)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function ThongKe_HuongDan_NhanXetLuanAn(Nam_hoc As String) As DataTable
        Try
            Dim parrms(0) As SqlParameter
            parrms(0) = New SqlParameter("@Nam_hoc", Nam_hoc)
            Return Connect.SelectTableSP("MARK_ThongKe_HuongDan_NhanXetLuanAn", parrms)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function ThongKe_ChamChuyenDe(Nam_hoc As String) As DataTable
        Try
            Dim parrms(0) As SqlParameter
            parrms(0) = New SqlParameter("@Nam_hoc", Nam_hoc)
            Return Connect.SelectTableSP("MARK_ThongKe_ChamChuyenDe", parrms)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Nam_hoc is passed through unchanged, so its format must match what each procedure expects.
    ''' </summary>
    Public Function ThongKe_HoiThao(Nam_hoc As String) As DataTable
        Try
            Dim parrms(0) As SqlParameter
            parrms(0) = New SqlParameter("@Nam_hoc", Nam_hoc)
            Return Connect.SelectTableSP("MARK_ThongKe_HoiThao", parrms)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
