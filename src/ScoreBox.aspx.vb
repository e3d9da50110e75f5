' Builds a two-team box score for one game chosen by the "fname" and "playdate" request values.
' Page_Load runs two near-identical passes. Each pass calls Create_dataset with a query that joins
' performances to players and the game: the first keeps the winning team's players and the second
' the losing team's. Each pass adds a PTS column, fills it per player, appends a TOTAL row of
' column sums and binds the table to its grid. The two team labels set in the passes are joined
' into the heading at the end.
Imports System.Drawing.Color
Imports System.Web.HttpServerUtility
Imports System.Web.UI.WebControls
Imports System.Web.Mail
Imports System.Web.UI.Page
Imports System.Web.UI.HtmlControls

Imports Oracle.DataAccess.Client


Public Class ScoreBox
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' DataGrid1 and Label1 show the winning side, DataGrid2 and Label2 the losing side, and Label3
    ''' the matchup heading.
    ''' </summary>
    Protected WithEvents DataGrid1 As System.Web.UI.WebControls.DataGrid
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents DataGrid2 As System.Web.UI.WebControls.DataGrid
    Protected WithEvents Label3 As System.Web.UI.WebControls.Label

    'WebSerive 物件
    Protected wsclient As ODPService

#Region " Web Form 設計器產生的程式碼 "

    '此為 Web Form 設計工具所為呼叫
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    '下列預留位置宣告為 Web Form 設計工具所需
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '注意: 下一行會為 Web Form 設計工具所為呼叫
        '請不要將程式碼編輯器修改為替代它
        InitializeComponent()
        '建立 WebSerive 物件
        wsclient = New ODPService
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim selPerform As String
        Dim selPerform2 As String
        Dim dstPerfrom As DataSet
        Dim dstPerfrom2 As DataSet
        ' Both values come from the request, and playdate must be text in yyyy-mm-dd form for the
        ' to_date call in both queries.
        Dim FNAME As String = Request("fname")
        Dim FGM As Integer
        Dim FGA As Integer
        Dim FTM As Integer
        Dim FTA As Integer
        Dim THREEPTM As Integer
        Dim THREEPTA As Integer
        Dim AST As Integer
        Dim REB As Integer
        Dim BLK As Integer
        Dim OREB As Integer
        Dim ST As Integer
        Dim TURNOVER As Integer
        Dim PF As Integer
        Dim PTSSUM1 As Integer
        Dim PTSFinal1 As Integer
        ' j and k index the current row for the first and second loop; they advance in step with
        ' the For Each enumeration, so Rows(j) is the same row as thisRow.
        Dim j As Integer
        Dim k As Integer
        Dim PLAYDATE As String = Request("playdate")

        FTM = 0
        FTA = 0
        THREEPTM = 0
        THREEPTA = 0
        FGM = 0
        FGA = 0
        AST = 0
        REB = 0
        OREB = 0
        BLK = 0
        ST = 0
        TURNOVER = 0
        PF = 0
        PTSSUM1 = 0
        PTSFinal1 = 0
        j = 0
        ' Player.TNAME = Match.WNAME keeps only players on the winning side of the game; the
        ' second query uses LNAME instead for the losing side.
        selPerform = "Select Perform.*,Player.PNAME,Player.TNAME From Perform,Match,Player Where Perform.Pid=Player.Pid AND Player.TNAME = Match.WNAME AND Perform.FNAME = Match.FNAME AND Perform.playdate = Match.playdate AND Perform.FNAME = :fname"
        selPerform = selPerform + " AND Perform.playdate=to_date(:playdate,'yyyy-mm-dd')"
        ' ODP.NET binds parameters by position unless BindByName is set, so the arguments are
        ' passed in the same order as :fname and :playdate appear in the text.
        dstPerfrom = Create_dataset(selPerform, "Perform", New OracleParameter("fname", FNAME), New OracleParameter("playdate", PLAYDATE))
        Dim NewColumn As DataColumn
        Dim NewRow As DataRow
        ' Every row carries the same TNAME because of the join. A game with no performance rows
        ' leaves the label empty and shows only the TOTAL row.
        If dstPerfrom.Tables(0).Rows.Count > 0 Then Label1.Text = dstPerfrom.Tables(0).Rows(j).Item("TNAME")

        ' The PTS column is added to the filled table with no type given, so it takes the default
        ' String type and holds the computed points as text.
        NewColumn = New DataColumn("PTS")
        dstPerfrom.Tables(0).Columns.Add(NewColumn)
        ' The TOTAL row is created here but added only after the loop, because adding a row during
        ' For Each over Rows would change the collection being enumerated; this also keeps it out
        ' of the sums.
        NewRow = dstPerfrom.Tables(0).NewRow()
        '計算出手數,中投數,三分球數,3FGM，出手數，助攻數，籃板球數，阻攻數，失誤數，犯規數
        For Each thisRow As DataRow In dstPerfrom.Tables(0).Rows
            ' Each stat is read as Object and added through late binding; a DBNull value in any
            ' stat column cannot convert to Integer and raises an exception.
            FTM += dstPerfrom.Tables(0).Rows(j).Item("FTM")
            FTA += dstPerfrom.Tables(0).Rows(j).Item("FTA")
            THREEPTM += dstPerfrom.Tables(0).Rows(j).Item("THREEPTM")
            THREEPTA += dstPerfrom.Tables(0).Rows(j).Item("THREEPTA")
            FGM += dstPerfrom.Tables(0).Rows(j).Item("FGM")
            FGA += dstPerfrom.Tables(0).Rows(j).Item("FGA")
            AST += dstPerfrom.Tables(0).Rows(j).Item("AST")
            REB += dstPerfrom.Tables(0).Rows(j).Item("REB")
            BLK += dstPerfrom.Tables(0).Rows(j).Item("BLK")
            OREB += dstPerfrom.Tables(0).Rows(j).Item("OREB")
            ST += dstPerfrom.Tables(0).Rows(j).Item("ST")
            TURNOVER += dstPerfrom.Tables(0).Rows(j).Item("TURNOVER")
            PF += dstPerfrom.Tables(0).Rows(j).Item("PF")


            ' Player points are FTM plus three times THREEPTM plus twice FGM; for example FTM 4,
            ' THREEPTM 2 and FGM 5 give 4 + 6 + 10 = 20.
            PTSSUM1 += dstPerfrom.Tables(0).Rows(j).Item("FTM") + dstPerfrom.Tables(0).Rows(j).Item("THREEPTM") * 3 + dstPerfrom.Tables(0).Rows(j).Item("FGM") * 2
            dstPerfrom.Tables(0).Rows(j).Item("PTS") = PTSSUM1
            ' PTSFinal1 accumulates the per-player values, so the TOTAL row's PTS equals the sum
            ' of the PTS column; PTSSUM1 is reset because it holds only one player's points.
            PTSFinal1 += PTSSUM1
            PTSSUM1 = 0

            j += 1
        Next
        ' PName reaches the PNAME column because DataTable column lookup falls back to
        ' case-insensitive matching.
        NewRow.Item("PName") = "TOTAL"
        NewRow.Item("FTM") = FTM
        NewRow.Item("FTA") = FTA
        NewRow.Item("THREEPTM") = THREEPTM
        NewRow.Item("THREEPTA") = THREEPTA
        NewRow.Item("FGM") = FGM
        NewRow.Item("FGA") = FGA
        NewRow.Item("ST") = ST
        NewRow.Item("REB") = REB
        NewRow.Item("BLK") = BLK
        NewRow.Item("AST") = AST
        NewRow.Item("OREB") = OREB
        NewRow.Item("TURNOVER") = TURNOVER
        NewRow.Item("PF") = PF
        NewRow.Item("PTS") = PTSFinal1
        dstPerfrom.Tables(0).Rows.Add(NewRow)
        DataGrid1.DataSource = dstPerfrom
        DataGrid1.DataBind()
        '第二隊
        '計算出手數,中投數,三分球數,3FGM，出手數，助攻數，籃板球數，阻攻數，失誤數，犯規數
        FTM = 0
        FTA = 0
        THREEPTM = 0
        THREEPTA = 0
        FGM = 0
        FGA = 0
        AST = 0
        REB = 0
        OREB = 0
        BLK = 0
        ST = 0
        TURNOVER = 0
        PF = 0
        PTSSUM1 = 0
        PTSFinal1 = 0
        k = 0


        selPerform2 = "Select Perform.*,Player.PNAME,Player.TNAME From Perform,Match,Player Where Perform.Pid=Player.Pid AND Player.TNAME = Match.LNAME AND Perform.FNAME = Match.FNAME AND Perform.playdate = Match.playdate AND Perform.FNAME = :fname"
        selPerform2 = selPerform2 + " AND Perform.playdate=to_date(:playdate,'yyyy-mm-dd')"
        dstPerfrom2 = Create_dataset(selPerform2, "Perform", New OracleParameter("fname", FNAME), New OracleParameter("playdate", PLAYDATE))
        Dim NewColumn2 As DataColumn
        Dim NewRow2 As DataRow

        ' As for the winner, the label stays empty when there is no row.
        If dstPerfrom2.Tables(0).Rows.Count > 0 Then Label2.Text = dstPerfrom2.Tables(0).Rows(k).Item("TNAME")

        NewColumn2 = New DataColumn("PTS")
        dstPerfrom2.Tables(0).Columns.Add(NewColumn2)
        NewRow2 = dstPerfrom2.Tables(0).NewRow()

        ' This loop repeats the first one for the losing side, writing PTS into dstPerfrom2 and
        ' indexing with k.
        For Each thisRow2 As DataRow In dstPerfrom2.Tables(0).Rows
            FTM += dstPerfrom2.Tables(0).Rows(k).Item("FTM")
            FTA += dstPerfrom2.Tables(0).Rows(k).Item("FTA")
            THREEPTM += dstPerfrom2.Tables(0).Rows(k).Item("THREEPTM")
            THREEPTA += dstPerfrom2.Tables(0).Rows(k).Item("THREEPTA")
            FGM += dstPerfrom2.Tables(0).Rows(k).Item("FGM")
            FGA += dstPerfrom2.Tables(0).Rows(k).Item("FGA")
            AST += dstPerfrom2.Tables(0).Rows(k).Item("AST")
            REB += dstPerfrom2.Tables(0).Rows(k).Item("REB")
            BLK += dstPerfrom2.Tables(0).Rows(k).Item("BLK")
            OREB += dstPerfrom2.Tables(0).Rows(k).Item("OREB")
            ST += dstPerfrom2.Tables(0).Rows(k).Item("ST")
            TURNOVER += dstPerfrom2.Tables(0).Rows(k).Item("TURNOVER")
            PF += dstPerfrom2.Tables(0).Rows(k).Item("PF")


            PTSSUM1 += dstPerfrom2.Tables(0).Rows(k).Item("FTM") + dstPerfrom2.Tables(0).Rows(k).Item("THREEPTM") * 3 + dstPerfrom2.Tables(0).Rows(k).Item("FGM") * 2
            dstPerfrom2.Tables(0).Rows(k).Item("PTS") = PTSSUM1
            PTSFinal1 += PTSSUM1
            PTSSUM1 = 0

            k += 1
        Next
        NewRow2.Item("PName") = "TOTAL"
        NewRow2.Item("FTM") = FTM
        NewRow2.Item("FTA") = FTA
        NewRow2.Item("THREEPTM") = THREEPTM
        NewRow2.Item("THREEPTA") = THREEPTA
        NewRow2.Item("FGM") = FGM
        NewRow2.Item("FGA") = FGA
        NewRow2.Item("ST") = ST
        NewRow2.Item("REB") = REB
        NewRow2.Item("BLK") = BLK
        NewRow2.Item("AST") = AST
        NewRow2.Item("OREB") = OREB
        NewRow2.Item("TURNOVER") = TURNOVER
        NewRow2.Item("PF") = PF
        NewRow2.Item("PTS") = PTSFinal1
        dstPerfrom2.Tables(0).Rows.Add(NewRow2)
        DataGrid2.DataSource = dstPerfrom2
        DataGrid2.DataBind()
        ' The heading is built from the two labels, so an empty result for either side leaves that
        ' side's name blank around v.s.
        Label3.Text = Label1.Text + "v.s." + Label2.Text
    End Sub

    ''' <summary>
    ''' Public overload for queries without bind variables; passing an empty array explicitly
    ''' selects the ParamArray overload rather than calling itself.
    ''' </summary>
    Function Create_dataset(ByVal SQLcmd As String, ByVal TabName As String) As DataSet
        Return Create_dataset(SQLcmd, TabName, New OracleParameter() {})
    End Function

    ''' <summary>
    ''' Opens a new connection per call, attaches the parameters in the given order and fills a new
    ''' DataSet under the table name TabName. The connection is closed in Finally whether Fill
    ''' succeeds or throws.
    ''' </summary>
    Private Function Create_dataset(ByVal SQLcmd As String, ByVal TabName As String, ByVal ParamArray Params() As OracleParameter) As DataSet
        Dim myDataSet As DataSet
        Dim Ader As OracleDataAdapter
        Dim MyConnectionString As String

        MyConnectionString = " Data Source=scoredb;User Id=DB_USER;Password=DB_PASSWORD"
        ' 建立資料連結
        Dim MyConnection As New OracleConnection(MyConnectionString)
        MyConnection.Open()
        ' 執行存取資料庫的命令
        myDataSet = New DataSet
        Ader = New OracleDataAdapter(SQLcmd, MyConnection) 'SQLcmd 是欲查詢資料庫使用的敘述
        Dim Param As OracleParameter
        For Each Param In Params
            Ader.SelectCommand.Parameters.Add(Param)
        Next
        Try
            Ader.Fill(myDataSet, TabName)
            Create_dataset = myDataSet
        Finally
            ' 關閉資料連結
            MyConnection.Close()
        End Try
    End Function
End Class
