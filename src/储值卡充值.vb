' A stored-value card top-up and lookup form. It binds one card table from datOp to DataGrid1,
' loads a single card by its number, adds the entered amount to that card's balance, and sends
' only the changed rows back to be saved. The Load handler must run first, because it creates
' datOp and an empty table, so the grid and myCurManager exist before any search. Modify edits the
' current row through myCurManager, then SaveData sends the change set and keeps or rolls back
' local edits depending on the returned message. When bCZ is False the top-up controls are hidden
' and the form only queries.
Option Strict Off
Imports DataOperate
Imports myContrl
Public Class 储值卡充值

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

    End Sub

    Private ds As DataSet
    Public datOp As DataOperate
    Public WithEvents myCurManager As CurrencyManager
    Public Overridable Function columnStyle(ByVal mapName As String, ByVal headText As String, ByVal width As Integer) As myContrl.DataGridColumnTextBox
        Dim textColumn As New myContrl.DataGridColumnTextBox
        With textColumn
            .MappingName = mapName
            .HeaderText = headText
            .Alignment = HorizontalAlignment.Center
            .Width = width
            .rowbSelect = True
        End With
        Return textColumn
    End Function

    Public Overridable Function AddGridTableStyle(ByVal tableName As String, ByVal fields As String, ByVal widths As String) As DataGridTableStyle
        Dim ts1 As DataGridTableStyle = New DataGridTableStyle()
        ts1.MappingName = tableName
        Dim fieldNames As String() = fields.Split(",")
        Dim widthList As String() = widths.Split(",")
        Dim columns(fieldNames.Length) As myContrl.DataGridColumnTextBox
        Dim i As Integer
        For i = 0 To fieldNames.Length - 1
            ' Widths are matched to fields by position, so "卡号,金额,登记日期" with "90,75,135" makes 卡号
            ' 90 wide. A widths list shorter than fields throws an index error.
            columns(i) = columnStyle(fieldNames(i), fieldNames(i), CInt(widthList(i)))
            columns(i).NullText = ""
            ts1.GridColumnStyles.Add(columns(i))
        Next
        Return ts1

    End Function
    Public userId As String
    Public userName As String

    Public Sub Modify()
        Try
            Dim dt As DataTable = CType(DataGrid1.DataSource, DataTable)
            If dt Is Nothing Then
                MessageBox.Show("没有相应的卡信息")
                Return
            End If
            ' A count of zero means the last search found no card with that number.
            If myCurManager.Count <= 0 Then
                MessageBox.Show("没有相应的卡信息")
                Return
            End If
            Dim drv As DataRowView = CType(myCurManager.Current, DataRowView)
            drv.BeginEdit()
            ' Depends on Option Strict Off: the text is converted and added to the balance.
            ' BtnCZ_Click has already checked it with IsNumeric.
            drv("金额") += jine2.Text
            drv("操作员") = userName
            drv.EndEdit()
            SaveData()
            jine2.Clear()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    Public Sub SaveData()
        ' GetChanges returns Nothing when no row was edited, so nothing is sent.
        If ds.GetChanges Is Nothing Then Return
        Dim ds2 As DataSet = ds.GetChanges
        Dim newColumn As DataColumn
        ' The extra 金额1 column goes only on the copy, so ds keeps the table's own schema. Every
        ' changed row gets the same top-up amount beside its new balance.
        newColumn = New DataColumn("金额1", Type.GetType("System.Decimal"))
        ds2.Tables(0).Columns.Add(newColumn)
        Dim dr As DataRow
        For Each dr In ds2.Tables(0).Rows
            ' jine2 still holds the amount here, because Modify clears it only after SaveData
            ' returns.
            If IsNumeric(jine2.Text) Then
                dr("金额1") = jine2.Text
            End If
        Next
        Dim result As String = datOp.SaveData(ds2, "储值卡")
        ' Only the exact text "成功更新" counts as success. Any other message is shown, and
        ' RejectChanges restores the balance shown before the top-up.
        If result = "成功更新" Then
            ds.AcceptChanges()
        Else
            MessageBox.Show(result)
            ds.RejectChanges()
        End If


    End Sub

    Public Sub LoadData()
        If findKH.Text.Trim = "" Then
            MessageBox.Show("请输入卡号")
            Return
        End If
        ' Each search replaces ds, so unsaved edits from an earlier search are discarded.
        ds = datOp.GetDataUnion("czk_储值卡", "select * from czk_储值卡 " & filterStr())
        DataGrid1.DataSource = ds.Tables("czk_储值卡")
        Dim dt As DataTable = ds.Tables("czk_储值卡")
        dt.Columns("卡号").Unique = True
        dt.DefaultView.AllowNew = False
        ' The currency manager is fetched again because the bound table is a new object after each
        ' load.
        myCurManager = CType(Me.BindingContext(dt), CurrencyManager)
    End Sub
    Public Function filterStr() As String
        filterStr = ""
        If findKH.Text.Trim <> "" Then
            If filterStr = "" Then
                ' Single quotes are doubled, so card number A'1 becomes where 卡号 = 'A''1'.
                filterStr = " where 卡号 = '" + findKH.Text.Trim.Replace("'", "''") + "' "
            Else
                filterStr = filterStr + " and 卡号 = '" + findKH.Text.Trim.Replace("'", "''") + "' "
            End If
        End If
    End Function

    ''' <summary>
    ''' Must be set before the form loads, because only the Load handler reads it.
    ''' </summary>
    Public bCZ As Boolean = True '是否是充值，否则是查询

    Private Sub 储值卡充值_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If datOp Is Nothing Then datOp = New DataOperate

        If Not bCZ Then
            lblczje.Visible = False
            jine2.Visible = False
            BtnCZ.Visible = False
            Me.Text = "储值卡查询"
        End If


        DataGrid1.ReadOnly = True

        DataGrid1.RowHeaderWidth = 10

        DataGrid1.TableStyles.Add(AddGridTableStyle("czk_储值卡", "卡号,金额,登记日期", "90,75,135"))
        ' The condition 1<>1 matches no rows, giving an empty table with the full schema for the
        ' grid.
        ds = datOp.GetDataUnion("czk_储值卡", "select * from czk_储值卡 where 1<>1")
        Dim column As DataGridColumnTextBox = CType(DataGrid1.TableStyles("czk_储值卡").GridColumnStyles("登记日期"), DataGridColumnTextBox)
        column.Format = "yyyy-MM-dd HH:mm:ss"

        DataGrid1.DataSource = ds.Tables("czk_储值卡")
        Dim dt As DataTable = ds.Tables("czk_储值卡")
        dt.Columns("卡号").Unique = True
        dt.DefaultView.AllowNew = False
        myCurManager = CType(Me.BindingContext(dt), CurrencyManager)
    End Sub

    Private Sub BtnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLoad.Click
        LoadData()
    End Sub


    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub

    Private Sub BtnCZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCZ.Click

        ' Checked here so the conversion in Modify gets numeric text.
        If Not IsNumeric(jine2.Text) Then
            MessageBox.Show("请输入数值")
            Return
        End If
        Modify()

    End Sub
End Class
