' Loads database tables into a read-only grid for inspection. One button reads Name, Alias,
' PrintName and MasterType from Master1 over the Busy connection string, and the other reads Tran2
' over the Dollar connection string. Each handler opens its own OleDbConnection and fills a new
' DataSet through an OleDbDataAdapter. It then closes the connection, binds the first table to the
' grid and shows the row count in the label.
Imports System.Data.OleDb

Namespace BusyToDollar
Public Class FrmTesting

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim BConn As New OleDbConnection
        With BConn
            ' The connection is opened explicitly, so this handler must close it itself after
            ' Fill.
            .ConnectionString() = BusyConn_ConnectionString
            .Open()
        End With

        Dim DataSet As New DataSet
        Dim DataAdapter As OleDbDataAdapter

        DataAdapter = New OleDbDataAdapter


        Dim strSQL As String
        strSQL = " Select Name,Alias,PrintName,MasterType from Master1"

        With DataAdapter
            .SelectCommand = New OleDbCommand(strSQL, BConn)
            ' Fill puts the query result into the DataSet's first table, which is why Tables(0) is
            ' read below.
            .Fill(DataSet)
        End With
        BConn.Close()

        ' Rebinding makes the grid show this query's columns in place of any earlier result.
        DataGridView1.DataSource = DataSet.Tables(0)
        Label1.Text = "Total Records : " & DataSet.Tables(0).Rows.Count
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Any runtime error after this line jumps to mylabel, which closes the connection and
        ' shows the error text.
        On Error GoTo mylabel
        Dim BConn As New OleDbConnection
        With BConn
            .ConnectionString() = DollarConn_ConnectionString
            .Open()
        End With

        Dim DataSet As New DataSet
        Dim DataAdapter As OleDbDataAdapter

        DataAdapter = New OleDbDataAdapter


        Dim strSQL As String
        strSQL = "select Date,Ltrim(VchNo) as VchNo,VchType," & _
        "(select   top 1   t2.mastercode1 from tran2 as t2 " & _
        " where t2.rectype in (1,5) " & _
        " and t2.vchcode=tran2.vchcode " & _
        " and t2.srno<>tran2.srno and tran2.value1<0 ) as Debit," & _
        "(select   top 1   t2.mastercode1 from tran2 as t2 " & _
        " where t2.rectype in (1,5) " & _
        " and t2.vchcode=tran2.vchcode " & _
        " and t2.srno<>tran2.srno and tran2.value1>0 ) as Credit ,ShortNar,Value1 as Amount  " & _
        " from tran2 where mastercode1  = " & 4 & " and rectype in (1,5)  " & _
        " order by date,vchcode,vchno"

        strSQL = "Select * From Tran2"

        With DataAdapter
            .SelectCommand = New OleDbCommand(strSQL, BConn)
            .Fill(DataSet)
        End With
        BConn.Close()

        DataGridView1.DataSource = DataSet.Tables(0)
        Label1.Text = "Total Records : " & DataSet.Tables(0).Rows.Count

        ' Columns are addressed by position, so these settings apply to whatever the first two
        ' columns of Tran2 are.
        DataGridView1.Columns.Item(0).HeaderText = "John Smith     "
        DataGridView1.Columns.Item(0).DefaultCellStyle.Alignment() = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns.Item(1).DefaultCellStyle.Alignment() = DataGridViewContentAlignment.MiddleRight

        DataGridView1.Columns.Item(0).Width = 150
        DataGridView1.Columns.Item(1).Width = 250
        ' Leaves before the label so the success path shows no message box.
        Exit Sub

mylabel:
        If BConn IsNot Nothing Then BConn.Close()
        MsgBox(Err.Description)


    End Sub

    Private Sub FrmTesting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The grid is sized 250 pixels smaller than the form in each direction, so a 1000 by 700
        ' form gives a 750 by 450 grid.
        DataGridView1.Width = Me.Width - 250
        DataGridView1.Height = Me.Height - 250
        DataGridView1.AllowUserToResizeRows = True
        DataGridView1.AllowUserToResizeColumns = True
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.ReadOnly = True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect

    End Sub
End Class
End Namespace
