Imports TELVILIO.DataAccess
Imports TELVILIO.Objects

''' <summary>
''' Points Connect at the server named in the argument (host,port), inserts an entry-paper type and
''' prints the list of entry-paper types.
''' </summary>
Module Program
    Sub Main(ByVal args() As String)
        TELVILIOConnect.Connect.gConnectionString = "Data Source=" & args(0) & ";Initial Catalog=TELVILIO;User ID=sa;Password=x;Encrypt=False"
        Dim giayTo As New GiayToNhapHoc_DataAccess()
        giayTo.Insert_GiayToNhapHoc(New GiayToNhapHoc With {.Ma_giay_to = "GKS", .Ten_giay_to = "Giấy khai sinh", .Nam_nhap_hoc = Date.Today.Year, .ID_he = 1})
        For Each row As DataRow In giayTo.GiayToNhapHoc_Load_List().Rows
            Console.WriteLine("{0}  {1}  {2}", row("Ma_giay_to"), row("Ten_giay_to"), row("Nam_nhap_hoc"))
        Next
    End Sub
End Module
