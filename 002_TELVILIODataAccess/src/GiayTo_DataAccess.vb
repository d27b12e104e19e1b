' Maintains the rows of table dmGiayTo, and the links between an ID_giay_to and a combination of
' Nam_nhap_hoc, ID_he and ID_doi_tuong_ts. The full dmGiayTo list is read with an inline SQL query
' through SelectTable. Every other method builds a SqlParameter array and calls a stored procedure
' through SelectTableSP or ExecuteSP from TELVILIOConnect.Connect. The three GiayToNamHe methods
' share the same three-part key, so a link added by GiayToNamHe_Insert is addressed again by
' passing the same four values to GiayToNamHe_Delete.
Imports System
Imports TELVILIOConnect.Connect
Imports System.Data
Imports System.Data.SqlClient
Imports TELVILIO.Objects

Public Class GiayTo_DataAccess
    Public Function GiayTo_Load_List() As DataTable
        Try
            ' The query takes no parameters. Rows come back ordered by Sap_xep, so callers see
            ' that column's order rather than ID order.
            Return SelectTable("Select * from dmGiayTo order by Sap_xep")
        Catch ex As Exception
            ' Any failure is re-thrown to the caller, and each method here follows the same
            ' pattern.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' All three key values are always sent. The resulting table is whatever
    ''' STU_GiayToNamHe_Load_List returns for that one combination.
    ''' </summary>
    Public Function GiayToNamHe_Load_List(ByVal Nam_nhap_hoc As Integer, ByVal ID_he As Integer, ByVal ID_doi_tuong_ts As Integer) As DataTable
        Try
            Dim arrSqlParam(2) As System.Data.SqlClient.SqlParameter
            arrSqlParam(0) = New System.Data.SqlClient.SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            arrSqlParam(1) = New System.Data.SqlClient.SqlParameter("@ID_he", ID_he)
            arrSqlParam(2) = New System.Data.SqlClient.SqlParameter("@ID_doi_tuong_ts", ID_doi_tuong_ts)
            Return SelectTableSP("STU_GiayToNamHe_Load_List", arrSqlParam)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Links one ID_giay_to to the given key combination and returns the integer from ExecuteSP
    ''' unchanged.
    ''' </summary>
    Public Function GiayToNamHe_Insert(ByVal ID_giay_to As Integer, ByVal Nam_nhap_hoc As Integer, ByVal ID_he As Integer, ByVal ID_doi_tuong_ts As Integer) As Integer
        Try
            Dim arrSqlParam(3) As System.Data.SqlClient.SqlParameter
            arrSqlParam(0) = New System.Data.SqlClient.SqlParameter("@ID_giay_to", ID_giay_to)
            arrSqlParam(1) = New System.Data.SqlClient.SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            arrSqlParam(2) = New System.Data.SqlClient.SqlParameter("@ID_he", ID_he)
            arrSqlParam(3) = New System.Data.SqlClient.SqlParameter("@ID_doi_tuong_ts", ID_doi_tuong_ts)
            Return ExecuteSP("STU_GiayToNamHe_Insert", arrSqlParam)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Takes the same four values as GiayToNamHe_Insert and passes them, in the same order, to
    ''' STU_GiayToNamHe_Delete.
    ''' </summary>
    Public Function GiayToNamHe_Delete(ByVal ID_giay_to As Integer, ByVal Nam_nhap_hoc As Integer, ByVal ID_he As Integer, ByVal ID_doi_tuong_ts As Integer) As Integer
        Try
            Dim arrSqlParam(3) As System.Data.SqlClient.SqlParameter
            arrSqlParam(0) = New System.Data.SqlClient.SqlParameter("@ID_giay_to", ID_giay_to)
            arrSqlParam(1) = New System.Data.SqlClient.SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            arrSqlParam(2) = New System.Data.SqlClient.SqlParameter("@ID_he", ID_he)
            arrSqlParam(3) = New System.Data.SqlClient.SqlParameter("@ID_doi_tuong_ts", ID_doi_tuong_ts)
            Return ExecuteSP("STU_GiayToNamHe_Delete", arrSqlParam)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' No ID_giay_to is sent. The procedure receives only Ma_giay_to, Ten_giay_to and the Phai_nop
    ''' flag as a Boolean parameter.
    ''' </summary>
    Public Function GiayTo_Insert(ByVal Ma_giay_to As String, ByVal Ten_giay_to As String, ByVal Phai_nop As Boolean) As Integer
        Try
            Dim arrSqlParam(2) As System.Data.SqlClient.SqlParameter
            arrSqlParam(0) = New System.Data.SqlClient.SqlParameter("@Ma_giay_to", Ma_giay_to)
            arrSqlParam(1) = New System.Data.SqlClient.SqlParameter("@Ten_giay_to", Ten_giay_to)
            arrSqlParam(2) = New System.Data.SqlClient.SqlParameter("@Phai_nop", Phai_nop)
            Return ExecuteSP("STU_GiayTo_Insert", arrSqlParam)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same fields as GiayTo_Insert, plus ID_giay_to as the first parameter given to
    ''' STU_GiayTo_Update.
    ''' </summary>
    Public Function GiayTo_Update(ByVal ID_giay_to As Integer, ByVal Ma_giay_to As String, ByVal Ten_giay_to As String, ByVal Phai_nop As Boolean) As Integer
        Try
            Dim arrSqlParam(3) As System.Data.SqlClient.SqlParameter
            arrSqlParam(0) = New System.Data.SqlClient.SqlParameter("@ID_giay_to", ID_giay_to)
            arrSqlParam(1) = New System.Data.SqlClient.SqlParameter("@Ma_giay_to", Ma_giay_to)
            arrSqlParam(2) = New System.Data.SqlClient.SqlParameter("@Ten_giay_to", Ten_giay_to)
            arrSqlParam(3) = New System.Data.SqlClient.SqlParameter("@Phai_nop", Phai_nop)
            Return ExecuteSP("STU_GiayTo_Update", arrSqlParam)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Deletes by ID_giay_to alone and returns the integer from ExecuteSP as the procedure's
    ''' result.
    ''' </summary>
    Public Function GiayTo_Delete(ByVal ID_giay_to As Integer) As Integer
        Try
            Dim arrSqlParam(0) As System.Data.SqlClient.SqlParameter
            arrSqlParam(0) = New System.Data.SqlClient.SqlParameter("@ID_giay_to", ID_giay_to)
            Return ExecuteSP("STU_GiayTo_Delete", arrSqlParam)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
