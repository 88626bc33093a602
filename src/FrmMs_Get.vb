Imports Oracle.DataAccess.Client

''' <summary>
''' The master search dialog: lists the master that mintInMaster names for company mintInKaisya
''' (only 14, staff, is used by this screen). Choosing a row (double-click, Enter or btnOK) sets
''' mblnOutFlag, mlngOutCD and mstrOutNM; cancelling (btnCancel or Esc) leaves mblnOutFlag False.
''' </summary>
Public Class FrmMs_Get
    Public mcnnMate As OracleConnection
    Public mobjCmn As clsCommDB.mclsCommDB

    Public mintInMaster As Integer
    Public mintInKaisya As Integer
    Public mblnInCond1_Flag As Boolean
    Public mstrInCond1_Name As String
    Public mlngInCond1_From As Long
    Public mlngInCond1_To As Long
    Public mblnInCond2_Flag As Boolean
    Public mstrInCond2_Name As String
    Public mlngInCond2_From As Long
    Public mlngInCond2_To As Long

    Public mblnOutFlag As Boolean
    Public mlngOutCD As Long
    Public mstrOutNM As String

    Private Const ict担当者K As Integer = 14

    ' The instance is shown many times, so every show starts from a fresh list and no result.
    Private Sub FrmMs_Get_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        mblnOutFlag = False
        mlngOutCD = 0
        mstrOutNM = ""
        lvwList.Items.Clear()

        If mintInMaster = ict担当者K Then
            Me.Text = "担当者検索"
            Using cmd As New OracleCommand("select CD, NM from TANTO where KAISYA = :KAISYA order by CD", mcnnMate)
                cmd.Parameters.Add("KAISYA", mintInKaisya)
                Using rdr As OracleDataReader = cmd.ExecuteReader()
                    Do While rdr.Read()
                        Dim itm As New ListViewItem(New String() {CLng(rdr("CD")).ToString("00000"), rdr("NM").ToString().TrimEnd()})
                        itm.Tag = CLng(rdr("CD"))
                        lvwList.Items.Add(itm)
                    Loop
                End Using
            End Using
        End If

        If lvwList.Items.Count > 0 Then
            lvwList.Items(0).Selected = True
            lvwList.Items(0).Focused = True
        End If
        Me.ActiveControl = lvwList
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If lvwList.SelectedItems.Count = 0 Then Exit Sub
        With lvwList.SelectedItems(0)
            mlngOutCD = CLng(.Tag)
            mstrOutNM = .SubItems(1).Text
        End With
        mblnOutFlag = True
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub lvwList_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvwList.DoubleClick
        btnOK.PerformClick()
    End Sub
End Class
