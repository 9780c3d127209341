Imports System.Configuration
Imports System.Reflection
Imports Npgsql

''' <summary>
''' The card window's jobs, run on the form as the start opens it, against the real database.
''' </summary>
<TestFixture>
Public Class CardWindowTests

    ''' <summary>
    ''' The window under test. Each test opens a fresh one through Open, and CloseWindow disposes it
    ''' afterwards.
    ''' </summary>
    Private form As 储值卡充值.储值卡充值

    Private Shared Function Sql(ByVal text As String, ByVal ParamArray values As Object()) As Object
        Using conn As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("DataOperate").ConnectionString)
            conn.Open()
            Using cmd As New NpgsqlCommand(text, conn)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, values(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    <SetUp>
    Public Sub AddTestCard()
        ' Clearing every card whose number starts with T, then inserting T1 with a balance of 100,
        ' gives each test the same single test card whatever an earlier test left behind.
        Sql("delete from czk_储值卡 where 卡号 like 'T%'")
        Sql("insert into czk_储值卡 (卡号, 金额) values (@p0, @p1)", "T1", 100D)
    End Sub

    <TearDown>
    Public Sub CloseWindow()
        If form IsNot Nothing AndAlso Not form.IsDisposed Then form.Dispose()
    End Sub

    ''' <summary>
    ''' userName and bCZ are set before Show, so they are in place when the form's load runs. bCZ
    ''' True opens top-up mode and False opens query mode.
    ''' </summary>
    Private Sub Open(ByVal bCZ As Boolean)
        form = New 储值卡充值.储值卡充值
        form.userName = "tester"
        form.bCZ = bCZ
        form.Show()
    End Sub

    Private Function Ctl(ByVal name As String) As Control
        Return form.Controls(name)
    End Function

    Private Function Grid() As DataGrid
        Return CType(Ctl("DataGrid1"), DataGrid)
    End Function

    Private Function Rows() As DataRowCollection
        ' The grid is bound to a DataTable, so these are the rows the form loaded.
        Return CType(Grid().DataSource, DataTable).Rows
    End Function

    ''' <summary>Clicks the button and returns the text of the message box it shows, closing it, or Nothing.</summary>
    Private Function Press(ByVal button As String) As String
        ' PerformClick does not return while a message box is open, but the box's message loop
        ' still fires this timer's Tick every 50 ms. The handler reads the box's private text
        ' field by reflection and closes the box, which lets the click return. If no box appears,
        ' message stays Nothing.
        Dim message As String = Nothing
        Dim watch As New Timer With {.Interval = 50}
        AddHandler watch.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If f.GetType().Name = "MessageBoxForm" Then
                        message = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                        f.Close()
                        Exit For
                    End If
                Next
            End Sub
        watch.Start()
        CType(Ctl(button), Button).PerformClick()
        watch.Dispose()
        Return message
    End Function

    ''' <summary>
    ''' Types the number into findKH and presses BtnLoad, returning any message that shows.
    ''' </summary>
    Private Function Find(ByVal cardNumber As String) As String
        Ctl("findKH").Text = cardNumber
        Return Press("BtnLoad")
    End Function

    <Test>
    Public Sub OpensInTopUpModeWithTheCardColumns()
        Open(True)
        Assert.AreEqual("储值卡查询充值", form.Text)
        Dim columns As GridColumnStylesCollection = Grid().TableStyles("czk_储值卡").GridColumnStyles
        Assert.AreEqual({"卡号", "金额", "登记日期"}, columns.Cast(Of DataGridColumnStyle).Select(Function(c) c.HeaderText).ToArray())
        Assert.AreEqual({90, 75, 135}, columns.Cast(Of DataGridColumnStyle).Select(Function(c) c.Width).ToArray())
        Assert.AreEqual("yyyy-MM-dd HH:mm:ss", CType(columns("登记日期"), DataGridTextBoxColumn).Format)
        Assert.AreEqual(0, Rows().Count)
        Assert.IsTrue(Ctl("lblczje").Visible AndAlso Ctl("jine2").Visible AndAlso Ctl("BtnCZ").Visible)
    End Sub

    <Test>
    Public Sub QueryModeHidesTopUpAndStillFinds()
        Open(False)
        Assert.AreEqual("储值卡查询", form.Text)
        Assert.IsFalse(Ctl("lblczje").Visible OrElse Ctl("jine2").Visible OrElse Ctl("BtnCZ").Visible)
        Assert.IsNull(Find("T1"))
        Assert.AreEqual(1, Rows().Count)
    End Sub

    <Test>
    Public Sub FindShowsTheCardAsksForANumberAndTakesQuotesAsText()
        Open(True)
        ' Spaces around the number are expected to be trimmed. A number containing a quote is
        ' expected to find no card and raise no message.
        Assert.IsNull(Find(" T1 "))
        Assert.AreEqual("T1", Rows()(0)("卡号"))
        Assert.AreEqual(100D, Rows()(0)("金额"))
        Assert.AreEqual("请输入卡号", Find(""))
        Assert.IsNull(Find("O'1"))
        Assert.AreEqual(0, Rows().Count)
    End Sub

    <Test>
    Public Sub ClickOnACellSelectsItsRow()
        Open(True)
        Find("T1")
        ' Moving the current cell to column 1 of row 0 reaches the column's Edit, which is
        ' expected to select the row instead of opening the edit box.
        Grid().CurrentCell = New DataGridCell(0, 1)
        Assert.IsTrue(Grid().IsSelected(0))
    End Sub

    <Test>
    Public Sub TopUpAddsToTheBalanceAndSavesTheOperator()
        Open(True)
        Find("T1")
        ' 100 plus 50.5 gives 150.5, both in the grid and in the stored row, together with the
        ' operator name set in Open.
        Ctl("jine2").Text = "50.5"
        Assert.IsNull(Press("BtnCZ"))
        Assert.AreEqual(150.5D, Rows()(0)("金额"))
        Assert.AreEqual("", Ctl("jine2").Text)
        Assert.AreEqual(150.5D, Sql("select 金额 from czk_储值卡 where 卡号 = @p0", "T1"))
        Assert.AreEqual("tester", Sql("select 操作员 from czk_储值卡 where 卡号 = @p0", "T1"))
    End Sub

    <Test>
    Public Sub TopUpRefusesTextAndAMissingCard()
        Open(True)
        Ctl("jine2").Text = "10"
        ' With no card loaded, the top-up is refused before the amount is checked. After loading,
        ' a non-number is refused and the stored 100 stays.
        Assert.AreEqual("没有相应的卡信息", Press("BtnCZ"))
        Find("T1")
        Ctl("jine2").Text = "ten"
        Assert.AreEqual("请输入数值", Press("BtnCZ"))
        Assert.AreEqual(100D, Sql("select 金额 from czk_储值卡 where 卡号 = @p0", "T1"))
    End Sub

    <Test>
    Public Sub AFailedSaveShowsTheErrorAndRollsTheBalanceBack()
        Open(True)
        Find("T1")
        ' The row is set to 500 behind the form after the form loaded 100. The save is then
        ' expected to fail with a message beginning 储值卡 rather than 成功更新, the grid to show 100
        ' again and the database to keep 500.
        Sql("update czk_储值卡 set 金额 = 500 where 卡号 = @p0", "T1")
        Ctl("jine2").Text = "10"
        Dim message As String = Press("BtnCZ")
        StringAssert.StartsWith("储值卡", message)
        Assert.AreNotEqual("成功更新", message)
        Assert.AreEqual(100D, Rows()(0)("金额"))
        Assert.AreEqual(500D, Sql("select 金额 from czk_储值卡 where 卡号 = @p0", "T1"))
    End Sub

    <Test>
    Public Sub ExitClosesTheWindow()
        Open(True)
        ' Pressing BtnExit is expected to dispose the form, not just hide it.
        Press("BtnExit")
        Assert.IsTrue(form.IsDisposed)
    End Sub

End Class
