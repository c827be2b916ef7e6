' Lists departments from the Oracle dept table in a combo box, shows the employees of the
' department the user commits in a grid, and writes grid edits back to emp. One adapter and one
' dataset are shared by all handlers through the connection con. Loading fills DEPT, each
' selection swaps the adapter's select command for a parameterized emp query, and saving builds
' write commands from whichever select command the adapter holds last.
Imports Oracle.DataAccess.Client
Partial Public Class Form5
    ''' <summary>
    ''' Its SelectCommand is reassigned by each query, so the command builder in Button1_Click works
    ''' from the most recent one.
    ''' </summary>
    Dim da As New OracleDataAdapter
    Dim ds As New DataSet

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。
    End Sub

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cmd As New OracleCommand
        cmd.Connection = con

        cmd.CommandText = "select deptno, dname from dept"
        da.SelectCommand = cmd
        Try
            da.Fill(ds, "DEPT")
            ComboBox1.DataSource = _
              ds.Tables("DEPT")
            ' SelectedValue yields the row's DEPTNO, which later binds to :deptno.
            ComboBox1.DisplayMember = "DNAME"
            ComboBox1.ValueMember = "DEPTNO"
        Catch ore As OracleException
            Dim i As Integer
            Dim ec As OracleErrorCollection
            ec = ore.Errors
            ' Every error in the Oracle collection is shown before the general message.
            For i = 0 To ec.Count - 1
                MsgBox(ec.Item(i).Message, MsgBoxStyle.Critical, Nothing)
            Next
            MsgBox("データの読み出し処理でエラーが発生しました", MsgBoxStyle.Exclamation, Nothing)
        End Try
    End Sub

    Private Sub ComboBox1_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectionChangeCommitted
        Dim sql As String
        sql = "select empno, ename, sal, hiredate from emp"
        sql = sql & " where deptno = :deptno"

        Dim cmd As New OracleCommand
        cmd.Connection = con
        cmd.CommandText = sql
        ' Choosing a department whose DEPTNO is 10 lists only emp rows with deptno 10.
        cmd.Parameters.Add("deptno", ComboBox1.SelectedValue)
        da.SelectCommand = cmd
        Try
            ' Clearing before refilling keeps rows of the previous department from piling up in
            ' the same table.
            If ds.Tables.Contains("EMP") Then
                ds.Tables("EMP").Clear()
            End If
            da.Fill(ds, "EMP")
            DataGrid1.DataSource = _
              ds.Tables("EMP")
        Catch ore As OracleException
            Dim i As Integer
            Dim ec As OracleErrorCollection
            ec = ore.Errors
            For i = 0 To ec.Count - 1
                MsgBox(ec.Item(i).Message, MsgBoxStyle.Critical, Nothing)
            Next
            MsgBox("データの読み出し処理でエラーが発生しました", MsgBoxStyle.Exclamation, Nothing)
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Hiding instead of closing keeps this form instance and its dataset in memory.
        Me.Hide()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The builder attaches to da and derives insert, update and delete commands from its
        ' current emp select.
        Dim builder As New OracleCommandBuilder(da)

        Try
            ' Before a department is chosen there is no EMP table and nothing to write back.
            If ds.Tables.Contains("EMP") Then
                da.Update(ds, "EMP")
            End If

        Catch ore As OracleException
            Dim i As Integer
            Dim ec As OracleErrorCollection
            ec = ore.Errors
            For i = 0 To ec.Count - 1
                MsgBox(ec.Item(i).Message, MsgBoxStyle.Critical, Nothing)
            Next
            MsgBox("更新処理でエラーが発生しました", MsgBoxStyle.Exclamation, Nothing)
        End Try

    End Sub
End Class
