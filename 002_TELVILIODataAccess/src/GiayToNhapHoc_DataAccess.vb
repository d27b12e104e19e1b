' Calls the stored procedures for GiayToNhapHoc records: one loads the list, one updates a row,
' one inserts a row and one deletes by Id_giay_to. Each method builds a fixed SqlParameter array,
' hands it to Connect and rethrows any exception to the caller. No state is kept between calls,
' and any method can be called on its own.
Imports TELVILIOConnect
Imports System.Data.SqlClient
Imports System.Data
Imports TELVILIO.Objects
Public Class GiayToNhapHoc_DataAccess

    Public Function GiayToNhapHoc_Load_List() As DataTable
        Try
            Return Connect.SelectTableSP("STU_GiayToNhapHoc_Load_List")
        Catch ex As Exception : Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Id_giay_to comes as a separate argument, not from obj, so the caller picks which row the
    ''' procedure targets; the other four fields are read from obj.
    ''' </summary>
    Public Function Update_GiayToNhapHoc(ByVal obj As TELVILIO.Objects.GiayToNhapHoc, ByVal Id_giay_to As Integer) As Integer
        Try
            Dim Params(4) As SqlParameter
            Params(0) = New SqlParameter("@Id_giay_to", Id_giay_to)
            Params(1) = New SqlParameter("@Ten_giay_to", obj.Ten_giay_to)
            Params(2) = New SqlParameter("@Nam_nhap_hoc", obj.Nam_nhap_hoc)
            Params(3) = New SqlParameter("@Ma_giay_to", obj.Ma_giay_to)
            Params(4) = New SqlParameter("@ID_he", obj.ID_he)
            Return Connect.ExecuteSP("STU_GiayToNhapHoc_Update", Params)
        Catch ex As Exception : Throw ex
        End Try
    End Function

    ''' <summary>
    ''' No identifier is sent, unlike Update_GiayToNhapHoc, so any key for the new row comes from
    ''' the procedure; the Integer result is whatever Connect.ExecuteSP returns.
    ''' </summary>
    Public Function Insert_GiayToNhapHoc(ByVal obj As TELVILIO.Objects.GiayToNhapHoc) As Integer
        Try
            Dim Params(3) As SqlParameter
            Params(0) = New SqlParameter("@Ten_giay_to", obj.Ten_giay_to)
            Params(1) = New SqlParameter("@Nam_nhap_hoc", obj.Nam_nhap_hoc)
            Params(2) = New SqlParameter("@Ma_giay_to", obj.Ma_giay_to)
            Params(3) = New SqlParameter("@ID_he", obj.ID_he)
            Return Connect.ExecuteSP("STU_GiayToNhapHoc_Insert", Params)
        Catch ex As Exception : Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs the delete procedure through SelectTableSP, so the caller gets back a DataTable with
    ''' whatever the procedure selects rather than an Integer.
    ''' </summary>
    Public Function GiayToNhapHoc_DEL(ByVal mId_giay_to As Integer) As DataTable
        Try
            Dim Params(0) As SqlParameter
            Params(0) = New SqlParameter("@Id_giay_to", mId_giay_to)
            Return Connect.SelectTableSP("STU_GiayToNhapHoc_Del", Params)
        Catch ex As Exception : Throw ex
        End Try
    End Function
End Class
