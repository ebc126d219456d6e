' A page for choosing which shops a media item, identified by the mediaid query-string value, is
' linked to. On first load a checkbox list is filled with shops and pre-checked from the item's
' existing mediashoplink rows. Saving deletes all of the item's links, inserts one row per checked
' shop, then rebuilds the list. One connection, opened on every load and closed at unload, is
' shared by all queries.
Imports POSMySQL.POSControl.CDBUtil
Imports MySql.Data.MySqlClient
Imports System.Globalization

Partial Public Class MediaPlayer_Media_Shoplink
    Inherits System.Web.UI.Page

    Dim objDB As New POSMySQL.POSControl.CDBUtil
    Dim objCnn As New MySql.Data.MySqlClient.MySqlConnection
    Dim InvC As CultureInfo = System.Globalization.CultureInfo.InvariantCulture

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' This runs on postbacks too, because btnSave_Click runs after Load and needs the
        ' connection.
        objCnn = objDB.EstablishConnection

        ' Binding only on the first request keeps the user's posted checks, so btnSave_Click reads
        ' what the user chose.
        If Not Me.Page.IsPostBack Then
            ShowShop()
            CheckShopLink()
        End If
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        objCnn.Close()
    End Sub

    Private Sub ShowShop()
        ckShop.DataTextField = "ProductLevelName"
        ckShop.DataValueField = "ProductLevelID"

        ckShop.DataSource = ListShop()
        ckShop.DataBind()


    End Sub

    Private Sub CheckShopLink()
        Dim dtData As DataTable
        Dim drFound As DataRow()
        Dim szFilter As String = ""
        ' A missing or non-numeric mediaid makes CInt throw here.
        dtData = ListShopLink(CInt(Request.QueryString("mediaid")))

        For i As Integer = 0 To ckShop.Items.Count - 1
            ' Each shop's ProductLevelID is matched against the link table's ShopID column; an
            ' item value of 5 gives the filter "ShopID=5".
            szFilter = "ShopID=" & ckShop.Items(i).Value
            drFound = dtData.Select(szFilter)
            ' An empty match array has upper bound -1, so only shops with at least one link row
            ' get checked.
            If drFound.GetUpperBound(0) >= 0 Then
                ckShop.Items(i).Selected = True
            End If
        Next
    End Sub

    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Dim blnValid As Boolean = False

            For i As Integer = 0 To ckShop.Items.Count - 1
                If ckShop.Items(i).Selected Then blnValid = True : Exit For
            Next

            ' If nothing is checked, nothing is deleted and the existing links stay.
            If blnValid Then
                DeleteMediaShopLink(CInt(Request.QueryString("mediaid")))

                For i As Integer = 0 To ckShop.Items.Count - 1
                    If ckShop.Items(i).Selected Then
                        InsertMediaShopLink(CInt(Request.QueryString("mediaid")), CInt(ckShop.Items(i).Value))
                    End If
                Next
                ' Rebinding rereads the shops and re-checks them from the stored links, so the
                ' page shows what was saved.
                ShowShop()
                CheckShopLink()
                msgResult.InnerHtml = "บันทึกข้อมูลเรียบร้อยแล้ว"
            Else

                msgResult.InnerHtml = "ต้องเลือกอยากน้อย 1 สาขา"
            End If
        Catch ex As Exception
            ' The message is encoded because InnerHtml would otherwise render any markup in it.
            msgResult.InnerHtml = Server.HtmlEncode(ex.Message)
        End Try
    End Sub

    Private Sub InsertMediaShopLink(ByVal mediaid As Integer, ByVal ShopID As Integer)
        Dim szSql As String = "INSERT INTO mediashoplink(mediaid,shopid)VALUES(" & mediaid & "," & ShopID & ")"
        objDB.sqlExecute(szSql, objCnn)
    End Sub

    Private Sub DeleteMediaShopLink(ByVal mediaID As Integer)
        Dim szSql As String = "DELETE FROM mediashoplink WHERE mediaid=" & mediaID
        objDB.sqlExecute(szSql, objCnn)
    End Sub

    Private Function ListShop() As DataTable
        Return objDB.List("SELECT ProductLevelID,ProductLevelCode,ProductLevelName FROM productlevel WHERE IsShop=1 AND Deleted=0", objCnn)
    End Function

    Private Function ListShopLink(ByVal mediaid As Integer) As DataTable
        Return objDB.List("SELECT * FROM mediashoplink WHERE mediaid=" & mediaid, objCnn)
    End Function
End Class
