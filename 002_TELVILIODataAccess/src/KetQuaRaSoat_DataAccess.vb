' Wraps create, update, delete and read operations on TELVILIOKetQuaRaSoat records as stored
' procedure calls. Each method builds a named SqlParameter array and passes it to
' Connect.ExecuteSP for writes or to Connect.SelectTableSP for reads. Insert and Update send the
' same eight record fields, and Update adds @ID first to select the row; Delete and Load send only
' @ID. The methods share no state and can be called in any order, and any exception is rethrown to
' the caller.
Imports System.Data.SqlClient
Imports TELVILIO.Objects
Imports TELVILIOConnect

Public Class KetQuaRaSoat_DataAccess
    Public Function KetQuaRaSoat_Insert(obj As TELVILIOKetQuaRaSoat) As Integer
        Try
            ' VB array bounds are inclusive, so parrms(7) has eight slots, 0 through 7, one per
            ' field. Adding a field means raising this bound, or the new slot is out of range.
            Dim parrms(7) As SqlParameter
            parrms(0) = New SqlParameter("@ID_de_tai", obj.ID_de_tai)
            parrms(1) = New SqlParameter("@Lan", obj.Lan)
            parrms(2) = New SqlParameter("@Ngay_nhan", obj.Ngay_nhan)
            parrms(3) = New SqlParameter("@Ngay_thong_bao_ket_qua", obj.Ngay_thong_bao_ket_qua)
            parrms(4) = New SqlParameter("@Ma_cb", obj.Ma_cb)
            parrms(5) = New SqlParameter("@Ty_le_trung_lap", obj.Ty_le_trung_lap)
            parrms(6) = New SqlParameter("@File_dinh_kem", obj.File_dinh_kem)
            parrms(7) = New SqlParameter("@Ket_luan", obj.Ket_luan)
            Return Connect.ExecuteSP("SDH_KetQuaRaSoat_Insert", parrms)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function KetQuaRaSoat_Update(obj As TELVILIOKetQuaRaSoat) As Integer
        Try
            ' There are nine slots here: @ID plus the eight fields Insert sends, so the procedure
            ' can find the row to change.
            Dim parrms(8) As SqlParameter
            parrms(0) = New SqlParameter("@ID", obj.ID)
            parrms(1) = New SqlParameter("@ID_de_tai", obj.ID_de_tai)
            parrms(2) = New SqlParameter("@Lan", obj.Lan)
            parrms(3) = New SqlParameter("@Ngay_nhan", obj.Ngay_nhan)
            parrms(4) = New SqlParameter("@Ngay_thong_bao_ket_qua", obj.Ngay_thong_bao_ket_qua)
            parrms(5) = New SqlParameter("@Ma_cb", obj.Ma_cb)
            parrms(6) = New SqlParameter("@Ty_le_trung_lap", obj.Ty_le_trung_lap)
            parrms(7) = New SqlParameter("@File_dinh_kem", obj.File_dinh_kem)
            parrms(8) = New SqlParameter("@Ket_luan", obj.Ket_luan)
            Return Connect.ExecuteSP("SDH_KetQuaRaSoat_Update", parrms)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function KetQuaRaSoat_Delete(ID As Integer) As Integer
        Try
            Dim parrms(0) As sqlparameter
            parrms(0) = New SqlParameter("@ID", ID)
            Return Connect.ExecuteSP("SDH_KetQuaRaSoat_Delete", parrms)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function KetQuaRaSoat_Load(ID As Integer) As DataTable
        Try
            Dim parrams(0) As SqlParameter
            parrams(0) = New SqlParameter("@ID", ID)
            Return Connect.SelectTableSP("SDH_KetQuaRaSoat_Load", parrams)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function KetQuaRaSoat_LoadByID_lops(ID_lops As String) As DataTable
        Try
            Dim parrams(0) As sqlparameter
            parrams(0) = New SqlParameter("@ID_lops", ID_lops)
            Return Connect.SelectTableSP("SDH_KetQuaRaSoat_LoadByID_lops", parrams)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
