Imports DAEIOBoard.BasicData
Imports DAEIOBoard.DABoard

''' <summary>
''' Shows the HTML status boards of one type (Init) for the organization: each board's layout,
''' style and code, as frmHTMLStatusBoard renders them. The server has no call to store a board,
''' so the texts are shown read-only.
''' </summary>
Public Class frmHTMLBoardDesigner

    Private boardType As HTMLStatusBoardTypes = HTMLStatusBoardTypes.Users

    ''' <summary>
    ''' Chooses the board type and fills the board list; LoadForm calls it before Show.
    ''' </summary>
    Public Sub Init(ByVal type As HTMLStatusBoardTypes)
        boardType = type
        cobBoards.Items.Clear()
        Try
            Dim ds As DataSet = daBoard.GetAllHTMLStatusBoards(g_OrganizationSys, CInt(boardType))
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                For Each row As DataRow In ds.Tables(0).Rows
                    cobBoards.Items.Add(New KeyValuePair(Of Integer, String)(Convert.ToInt32(row("HTMLStatusBoardSys")), Convert.ToString(row("HTMLStatusBoardName"))))
                Next
            End If
            cobBoards.DisplayMember = "Value"
            If cobBoards.Items.Count > 0 Then cobBoards.SelectedIndex = 0
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cobBoards_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cobBoards.SelectedIndexChanged
        Try
            If cobBoards.SelectedItem Is Nothing Then Return
            Dim boardSys As Integer = CType(cobBoards.SelectedItem, KeyValuePair(Of Integer, String)).Key
            Dim board As BDHTMLStatusBoards = daBoard.GetHTMLStatusBoard_Async(boardSys, g_OrganizationSys, g_LoadAsyncTimeout).ToList(Of BDHTMLStatusBoards).FirstOrDefault
            txtLayout.Text = If(board Is Nothing, "", board.BoardLayout)
            txtStyle.Text = If(board Is Nothing, "", board.BoardStyle)
            txtCode.Text = If(board Is Nothing, "", board.BoardCode)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
        HTMLBoardDesignerForm = Nothing
    End Sub

End Class
