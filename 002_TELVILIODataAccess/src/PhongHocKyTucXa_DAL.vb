' Reads and writes dormitory room data through stored procedures. Each method packs its arguments
' or object fields into parameters and passes them, with a procedure name, to Connect. Load
' methods return Connect's DataTable, and write methods return its result as an Integer. Only the
' per-user room list, insert, update, delete and name check consult gDBType; every other load
' always builds SqlParameter. The class keeps no fields, so calls are independent of each other,
' and every catch rethrows to the caller.
Option Strict On
Imports TELVILIO.Objects
Imports TELVILIOConnect
Imports System.Data.SqlClient
Imports System.Data.OracleClient

''' <summary>
''' Data access for dormitory rooms. Methods that test gDBType build SqlParameter when it is SqlClient
''' and OracleParameter for any other value. Both branches call the same procedure name.
''' </summary>
Public Class PhongHocKyTucXa_DAL
    ''' <summary>
    ''' Lists every room with no parameters and without the gDBType branch that the write methods
    ''' use.
    ''' </summary>
    Public Function Load_PhongKyTucXa_List() As DataTable
        Try
            Return Connect.SelectTableSP("STU_PhongKyTucXa_Load_List")
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sends Nam_Hoc as a string and Hoc_ky as an integer, in that order, as the only two
    ''' parameters of the payment listing procedure.
    ''' </summary>
    Public Function Load_DanhSachSinhVienKyTucXa_NopTien(ByVal Nam_Hoc As String, ByVal Hoc_ky As Integer) As DataTable
        Try
            Dim list(1) As SqlParameter
            list(0) = New SqlParameter("@Nam_Hoc", Nam_Hoc)
            list(1) = New SqlParameter("@Hoc_ky", Hoc_ky)
            Return Connect.SelectTableSP("STU_DanhSachSinhVienKTX_NopTien_Load", list)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Reads the ID_co_so, ID_nha_ktx, ID_tang and So_phong_ktx filters from obj rather than from
    ''' separate arguments. It then appends Nam_Hoc and the Dang_KTX flag, giving six SqlParameters
    ''' in that order.
    ''' </summary>
    Public Function Load_DanhSachSinhVienKyTucXa_List(ByVal obj As PhongKyTucXa, ByVal Nam_Hoc As String, ByVal Dang_KTX As Boolean) As DataTable
        Try
            Dim list(5) As SqlParameter
            list(0) = New SqlParameter("@ID_co_so", obj.ID_co_so)
            list(1) = New SqlParameter("@ID_nha_ktx", obj.ID_nha_ktx)
            list(2) = New SqlParameter("@ID_tang", obj.ID_tang)
            list(3) = New SqlParameter("@So_phong_ktx", obj.So_phong_ktx)
            list(4) = New SqlParameter("@Nam_hoc", Nam_Hoc)
            list(5) = New SqlParameter("@Dang_KTX", Dang_KTX)
            Return Connect.SelectTableSP("STU_DanhSachSinhVienKTX_Load_List", list)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Both branches send the same UserID to the same procedure. Only the parameter class and its
    ''' name prefix differ: @ for SqlClient and : for any other gDBType.
    ''' </summary>
    Public Function Load_PhongHoc_List_User(ByVal UserID As Integer) As DataTable
        Try
            If gDBType = Enum_DBType.SqlClient Then
                Dim list(0) As SqlParameter
                list(0) = New SqlParameter("@UserID", UserID)
                Return Connect.SelectTableSP("STU_PhongKyTucXa_Load_List_User", list)
            Else
                Dim list(0) As OracleParameter
                list(0) = New OracleParameter(":UserID", UserID)
                Return Connect.SelectTableSP("STU_PhongKyTucXa_Load_List_User", list)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sends seven object fields in the same order in both branches. No room ID is passed, so obj's
    ''' ID fields play no part in an insert.
    ''' </summary>
    Public Function Insert_PhongKyTucXa(ByVal obj As PhongKyTucXa) As Integer
        Try
            If gDBType = Enum_DBType.SqlClient Then
                Dim list(6) As SqlParameter
                list(0) = New SqlParameter("@ID_co_so", obj.ID_co_so)
                list(1) = New SqlParameter("@ID_nha_ktx", obj.ID_nha_ktx)
                list(2) = New SqlParameter("@ID_tang", obj.ID_tang)
                list(3) = New SqlParameter("@So_phong_ktx", obj.So_phong_ktx)
                list(4) = New SqlParameter("@Suc_chua", obj.Suc_chua)
                list(5) = New SqlParameter("@Thiet_bi", obj.Thiet_bi)
                list(6) = New SqlParameter("@ID_gioi_tinh", obj.ID_gioi_tinh)
                Return Connect.ExecuteSP("STU_PhongKyTucXa_Insert", list)
            Else
                Dim list(6) As OracleParameter
                list(0) = New OracleParameter(":ID_co_so", obj.ID_co_so)
                list(1) = New OracleParameter(":ID_nha_ktx", obj.ID_nha_ktx)
                list(2) = New OracleParameter(":ID_tang", obj.ID_tang)
                list(3) = New OracleParameter(":So_phong_ktx", obj.So_phong_ktx)
                list(4) = New OracleParameter(":Suc_chua", obj.Suc_chua)
                list(5) = New OracleParameter(":Thiet_bi", obj.Thiet_bi)
                list(6) = New OracleParameter(":ID_gioi_tinh", obj.ID_gioi_tinh)
                Return Connect.ExecuteSP("STU_PhongKyTucXa_Insert", list)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The room key comes from the ID_phong_ktx argument, not from obj. It sits second in the
    ''' array, between ID_co_so and ID_nha_ktx, and obj supplies the other seven values in both
    ''' branches.
    ''' </summary>
    Public Function Update_PhongKyTucXa(ByVal obj As PhongKyTucXa, ByVal ID_phong_ktx As Integer) As Integer
        Try
            If gDBType = Enum_DBType.SqlClient Then
                Dim list(7) As SqlParameter
                list(0) = New SqlParameter("@ID_co_so", obj.ID_co_so)
                list(1) = New SqlParameter("@ID_phong_ktx", ID_phong_ktx)
                list(2) = New SqlParameter("@ID_nha_ktx", obj.ID_nha_ktx)
                list(3) = New SqlParameter("@ID_tang", obj.ID_tang)
                list(4) = New SqlParameter("@So_phong_ktx", obj.So_phong_ktx)
                list(5) = New SqlParameter("@Suc_chua", obj.Suc_chua)
                list(6) = New SqlParameter("@Thiet_bi", obj.Thiet_bi)
                list(7) = New SqlParameter("@ID_gioi_tinh", obj.ID_gioi_tinh)
                Return Connect.ExecuteSP("STU_PhongKyTucXa_Update", list)
            Else
                Dim list(7) As OracleParameter
                list(0) = New OracleParameter(":ID_co_so", obj.ID_co_so)
                list(1) = New OracleParameter(":ID_phong_ktx", ID_phong_ktx)
                list(2) = New OracleParameter(":ID_nha_ktx", obj.ID_nha_ktx)
                list(3) = New OracleParameter(":ID_tang", obj.ID_tang)
                list(4) = New OracleParameter(":So_phong_ktx", obj.So_phong_ktx)
                list(5) = New OracleParameter(":Suc_chua", obj.Suc_chua)
                list(6) = New OracleParameter(":Thiet_bi", obj.Thiet_bi)
                list(7) = New OracleParameter(":ID_gioi_tinh", obj.ID_gioi_tinh)
                Return Connect.ExecuteSP("STU_PhongKyTucXa_Update", list)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Passes one parameter object instead of an array, so this call relies on an ExecuteSP
    ''' overload that takes a single parameter.
    ''' </summary>
    Public Function Delete_PhongKyTucXa(ByVal ID_phong_ktx As Integer) As Integer
        Try
            If gDBType = Enum_DBType.SqlClient Then
                Dim list As SqlParameter
                list = New SqlParameter("@ID_phong_ktx", ID_phong_ktx)
                Return Connect.ExecuteSP("STU_PhongKyTucXa_Delete", list)
            Else
                Dim list As OracleParameter
                list = New OracleParameter(":ID_phong", ID_phong_ktx)
                Return Connect.ExecuteSP("STU_PhongKyTucXa_Delete", list)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Asks the check procedure about the four location values and reads only the first cell of the
    ''' first row as a count. A count of 0 gives False, and any other number, such as 2, gives True.
    ''' </summary>
    Public Function CheckExist_TenPhongKyTucXa(ByVal ID_co_so As Integer, ByVal ID_nha As Integer, ByVal ID_tang As Integer, ByVal So_phong As String) As Boolean
        Try
            Dim dt As DataTable
            If gDBType = Enum_DBType.SqlClient Then
                Dim list(3) As SqlParameter
                list(0) = New SqlParameter("@ID_co_so", ID_co_so)
                list(1) = New SqlParameter("@ID_nha_ktx", ID_nha)
                list(2) = New SqlParameter("@ID_tang", ID_tang)
                list(3) = New SqlParameter("@So_phong_ktx", So_phong)
                dt = Connect.SelectTableSP("STU_PhongKyTucXa_CheckExist_Ten", list)
            Else
                Dim list(3) As OracleParameter
                list(0) = New OracleParameter(":ID_co_so", ID_co_so)
                list(1) = New OracleParameter(":ID_nha_ktx", ID_nha)
                list(2) = New OracleParameter(":ID_tang", ID_tang)
                list(3) = New OracleParameter(":So_phong_ktx", So_phong)
                dt = Connect.SelectTableSP("STU_PhongKyTucXa_CheckExist_Ten", list)
            End If
            
            ' CInt converts the cell to an integer. An empty result table or a DBNull cell throws
            ' at this point, and the exception reaches the caller through the catch.
            If CInt(dt.Rows(0)(0)) = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_Phong_KTX(ByVal ID_gioi_tinh As Boolean) As DataTable
        Try
            Dim list(0) As SqlParameter
            list(0) = New SqlParameter("@ID_gioi_tinh", ID_gioi_tinh)
            Return Connect.SelectTableSP("STU_Load_Phong_KTX", list)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_rpt_TienDienNuoc_KTX(ByVal Ky As Integer, ByVal Nam_Hoc As String) As DataTable
        Try
            Dim list(1) As SqlParameter
            list(0) = New SqlParameter("@Ky", Ky)
            list(1) = New SqlParameter("@Nam_hoc", Nam_Hoc)
            Return Connect.SelectTableSP("rpt_TienDienNuoc_KTX", list)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Loads the price table with no parameters and with no gDBType branch.
    ''' </summary>
    Public Function Load_GiaPhong_KTX() As DataTable
        Try
            Return Connect.SelectTableSP("STU_GiaPhong_KTX_Load")
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_SoDienNuoc_KTX(ByVal obj As GiaPhong) As DataTable
        Try
            Dim list(2) As SqlParameter
            list(0) = New SqlParameter("@Thang", obj.Thang_nhap)
            list(1) = New SqlParameter("@Ky", obj.Ky)
            list(2) = New SqlParameter("@Nam_hoc", obj.Nam_hoc)
            Return Connect.SelectTableSP("STU_SoDienNuoc_KTX_Load", list)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
