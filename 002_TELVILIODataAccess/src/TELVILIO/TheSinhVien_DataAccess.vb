' Wraps four stored procedures for student cards. One loads the card list for a class as a
' DataTable through SelectTableSP. The other three add a card, delete a card or request a reissue
' for one student through ExecuteSP, and each returns its Integer result. Every method builds a
' one-element parameter array and rethrows any exception it catches.
Imports TELVILIO.DataAccess
Imports TELVILIO.Objects
Imports TELVILIOConnect.Connect
Namespace Global.TELVILIO
    Public Class TheSinhVien_DataAccess
        'load danh sách thẻ theo lớp
        Public Function load_DanhSachThe(ID_lop As String) As DataTable
            Try
                Dim parameter As SqlClient.SqlParameter() = _
                                New SqlClient.SqlParameter(0) {New SqlClient.SqlParameter("@ID_lop", ID_lop)}
                Return SelectTableSP("STU_TheSinhVien_LoadDanhSach", parameter)
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        'thêm thẻ cho sinh viên
        Public Function TheSinhVien_ThemMoi(id_sv As String) As Integer
            Try
                Dim parameter As SqlClient.SqlParameter() = _
                                    New SqlClient.SqlParameter(0) {
                    New SqlClient.SqlParameter("@ID_sv", id_sv)}
                Return ExecuteSP("STU_TheSinhVien_ThemMoi", parameter)
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        'xóa thẻ sinh viên
        Public Function TheSinhVien_XoaThe(id_sv As String) As Integer
            Try
                ' The id_sv argument is bound to @ID_the_sv, not to @ID_sv as in the other
                ' methods, so callers must pass the value that parameter of STU_TheSinhVien_XoaThe
                ' expects.
                Dim parameter As SqlClient.SqlParameter() = _
                                   New SqlClient.SqlParameter(0) {
                    New SqlClient.SqlParameter("@ID_the_sv", id_sv)}
                Return ExecuteSP("STU_TheSinhVien_XoaThe", parameter)
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        Public Function TheSinhVien_XinCapLai(id_sv As String) As Integer
            Try
                Dim parameter As SqlClient.SqlParameter() = _
                                   New SqlClient.SqlParameter(0) {
                    New SqlClient.SqlParameter("@ID_sv", id_sv)}
                Return ExecuteSP("STU_TheSinhVien_XinCapLai", parameter)
            Catch ex As Exception
                Throw ex
            End Try
        End Function

    End Class
End Namespace
