' Wraps three stored procedures that add, remove and read DanhSachChuyenDeThayDoi records. Each
' method packs its arguments into a SqlParameter array and hands that array, with a procedure
' name, to ExecuteSP or SelectTableSP, both imported from TELVILIOConnect.Connect. Writes return
' that helper's Integer result, and the read returns its DataTable.
Imports System.Data
Imports System.Data.SqlClient
Imports TELVILIOConnect.Connect
Imports TELVILIO.Objects

Public Class DanhSachChuyenDeThayDoi_DataAccess
    Public Function DanhSachChuyenDeThayDoi_Insert(obj As TELVILIODanhSachDeTaiThayDoi) As Integer
        Try
            ' Dim pList(10) gives eleven slots, indices 0 to 10, one per field below. Adding a
            ' field means raising the bound and using the next index together.
            Dim pList(10) As SqlParameter
            pList(0) = New SqlParameter("@ID_thay_doi", obj.ID_thay_doi)
            pList(1) = New SqlParameter("@ID_de_tai", obj.ID_de_tai)
            pList(2) = New SqlParameter("@Loai_thay_doi", obj.Loai_thay_doi)
            pList(3) = New SqlParameter("@So_qd", obj.So_qd)
            pList(4) = New SqlParameter("@Ngay_qd", obj.Ngay_qd)
            pList(5) = New SqlParameter("@Ten_de_tai_cu", obj.Ten_de_tai_cu)
            pList(6) = New SqlParameter("@Ten_de_tai_moi", obj.Ten_de_tai_moi)
            pList(7) = New SqlParameter("@Don_vi_sinh_hoat_cu", obj.Don_vi_sinh_hoat_cu)
            pList(8) = New SqlParameter("@Don_vi_sinh_hoat_moi", obj.Don_vi_sinh_hoat_moi)
            pList(9) = New SqlParameter("@Ma_cb_cu", obj.Ma_cb_cu)
            pList(10) = New SqlParameter("@Ma_cb_moi", obj.Ma_cb_moi)
            Return ExecuteSP("SDH_DanhSachChuyenDeThayDoi_Insert", pList)

        Catch ex As Exception
            ' This only rethrows what was caught, so any failure in building parameters or in the
            ' call reaches the caller; nothing is retried or swallowed.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Removal is keyed on the pair of ids, and both are sent to the procedure.
    ''' </summary>
    Public Function DanhSachChuyenDeThayDoi_Delete(ID_thay_doi As Integer, ID_de_tai As Integer) As Integer
        Try
            Dim pList(1) As SqlParameter
            pList(0) = New SqlParameter("@ID_thay_doi", ID_thay_doi)
            pList(1) = New SqlParameter("@ID_de_tai", ID_de_tai)
            Return ExecuteSP("SDH_DanhSachChuyenDeThayDoi_Delete", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function DanhSachChuyenDeThayDoi_Load(ID_thay_doi As Integer) As DataTable
        Try
            Dim pList(0) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_dong", ID_thay_doi)
            Return SelectTableSP("SDH_DanhSachChuyenDeThayDoi_Load", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function


End Class
