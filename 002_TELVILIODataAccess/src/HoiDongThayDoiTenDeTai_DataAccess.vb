' Wraps stored procedures for HoiDongThayDoiTenDeTai records and their member rows. The header
' methods take a TELVILIOHoiDongThayDoiTenDeTai object or an ID_hoi_dong, and the ChiTiet methods
' link members through ID_hoi_dong, Ma_cb and ID_chuc_danh. Each method builds a SqlParameter
' array for ExecuteSP or SelectTableSP, and any exception is rethrown.
Imports System.Data
Imports System.Data.SqlClient
Imports TELVILIOConnect.Connect
Imports TELVILIO.OBjects

Public Class HoiDongThayDoiTenDeTai_DataAccess
    Public Function HoiDongThayDoiTenDeTai_Insert(obj As TELVILIOHoiDongThayDoiTenDeTai) As Integer
        Try
            ' There are five slots, with ID_de_tai last in slot 4. No ID_hoi_dong is sent, so
            ' members can only be added once that id is known.
            Dim pList(4) As SqlParameter
            pList(0) = New SqlParameter("@So_qd", obj.So_qd)
            pList(1) = New SqlParameter("@Ngay_qd", obj.Ngay_qd)
            pList(2) = New SqlParameter("@Ten_de_tai", obj.Ten_de_tai)
            pList(3) = New SqlParameter("@Noi_dung", obj.Noi_dung)

            pList(4) = New SqlParameter("@ID_de_tai", obj.ID_de_tai)
            Return ExecuteSP("SDH_HoiDongThayDoiTenDeTai_Insert", pList)

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function HoiDongThayDoiTenDeTai_Update(obj As TELVILIOHoiDongThayDoiTenDeTai) As Integer
        Try
            ' Update keys on ID_hoi_dong and sends So_qd, Ngay_qd, Ten_de_tai and Noi_dung.
            ' ID_de_tai is not passed by this method.
            Dim pList(4) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_dong", obj.ID_hoi_dong)
            pList(1) = New SqlParameter("@So_qd", obj.So_qd)
            pList(2) = New SqlParameter("@Ngay_qd", obj.Ngay_qd)
            pList(3) = New SqlParameter("@Ten_de_tai", obj.Ten_de_tai)
            pList(4) = New SqlParameter("@Noi_dung", obj.Noi_dung)
            Return ExecuteSP("SDH_HoiDongThayDoiTenDeTai_Update", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function HoiDongThayDoiTenDeTai_Delete(ID_hoi_dong As Integer) As Integer
        Try
            Dim pList(0) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_dong", ID_hoi_dong)
            Return ExecuteSP("SDH_HoiDongThayDoiTenDeTai_Delete", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function HoiDongThayDoiTenDeTai_Load(ID_hoi_dong As Integer) As DataTable
        Try
            Dim pList(0) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_dong", ID_hoi_dong)
            Return SelectTableSP("SDH_HoiDongThayDoiTenDeTai_Load", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function HoiDongThayDoiTenDeTaiChiTiet_Insert(obj As TELVILIOHoiDongThayDoiTenDeTai) As Integer
        Try
            ' There are three slots (0 to 2) for one member per call, so a full member list needs
            ' one call per person.
            Dim pList(2) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_dong", obj.ID_hoi_dong)
            pList(1) = New SqlParameter("@Ma_cb", obj.Ma_cb)
            pList(2) = New SqlParameter("@ID_chuc_danh", obj.ID_chuc_danh)
            Return ExecuteSP("SDH_HoiDongThayDoiTenDeTaiChiTiet_Insert", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' This clears by ID_hoi_dong alone, so it addresses all member rows of one record. The class
    ''' has no per-member delete.
    ''' </summary>
    Public Function HoiDongThayDoiTenDeTaiChiTiet_Delete_ByHoiDong(ID_hoi_dong As Integer) As Integer
        Try
            Dim pList(0) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_dong", ID_hoi_dong)
            Return ExecuteSP("SDH_HoiDongThayDoiTenDeTaiChiTiet_Delete_ByHoiDong", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
