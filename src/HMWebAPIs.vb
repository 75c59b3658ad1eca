Imports System.Net
Imports Newtonsoft.Json

''' <summary>
''' The hospital's web API. The main program sets its address, as it sets the database's
''' connection string.
''' </summary>
Public Module HMWebAPIs
    Public sWebAPIUrl As String

    ''' <summary>
    ''' The consultants, with the columns consid and consname. 0 and "" ask for all of them; an
    ''' id asks for that consultant, and a text narrows to names that contain it.
    ''' </summary>
    Public Function hmconsultants_getdata(ByVal nId As Long, ByVal sText As String) As DataTable
        Dim dtItems As New DataTable
        Dim sJson As String

        Using wc As New WebClient
            wc.Encoding = System.Text.Encoding.UTF8
            sJson = wc.DownloadString(sWebAPIUrl.TrimEnd("/"c) & "/hmconsultants/getdata?id=" & nId & "&text=" & Uri.EscapeDataString(sText))
        End Using
        ' The columns are set first, so an empty answer still binds to consid and consname.
        dtItems.Columns.Add("consid", GetType(Long))
        dtItems.Columns.Add("consname", GetType(String))
        dtItems.Merge(JsonConvert.DeserializeObject(Of DataTable)(sJson))
        Return dtItems
    End Function
End Module
