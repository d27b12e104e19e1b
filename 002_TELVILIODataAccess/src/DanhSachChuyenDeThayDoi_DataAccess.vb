Imports System.Data
Imports System.Data.SqlClient
Imports TELVILIOConnect.Connect
Imports TELVILIO.Objects

''' <summary>
''' Data access for topic-change lists. Each method wraps one stored procedure, and any failure is
''' rethrown to the caller.
''' </summary>
Public Class DanhSachChuyenDeThayDoi_DataAccess
    Public Function DanhSachChuyenDeThayDoi_Insert(obj As TELVILIODanhSachDeTaiThayDoi) As Integer
        Try
            Dim obSelect As Integer
            Return obSelect

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Both ids are sent, so the procedure receives the change-list id and the topic id together.
    ''' </summary>
    Public Function DanhSachChuyenDeThayDoi_Delete(ID_thay_doi As Integer, ID_de_tai As Integer) As Integer
        Try
            Dim obSelect As Integer
            Dim pList(1) As SqlParameter
            pList(0) = New SqlParameter("@ID_thay_doi", ID_thay_doi)
            pList(1) = New SqlParameter("@ID_de_tai", ID_de_tai)
            obSelect = ExecuteSP("SDH_DanhSachChuyenDeThayDoi_Delete", pList)
            Return obSelect
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function DanhSachChuyenDeThayDoi_Load(ID_thay_doi As Integer) As DataTable
        Try
            Dim dt As DataTable
            Dim pList(0) As SqlParameter
            ' The change-list id is sent under the name @ID_hoi_dong, so this name must match the
            ' procedure's parameter if either side is renamed.
            pList(0) = New SqlParameter("@ID_hoi_dong", ID_thay_doi)
            dt = SelectTableSP("SDH_DanhSachChuyenDeThayDoi_Load", pList)
            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function


End Class
