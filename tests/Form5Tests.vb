''' <summary>
''' Drives Form5 against a fresh scott.db, made from the shipped schema in a new current folder,
''' where the program's connection points. A timer closes and counts the message boxes.
''' </summary>
Public Class Form5Tests
    Implements IDisposable
    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test gets its own form, timer and
    ''' database folder.
    ''' </summary>
    Private ReadOnly form As New Form5
    Private ReadOnly closer As New Timer With {.Interval = 100}
    Private dialogs As Integer

    Public Sub New()
        Dim schema = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "scott.sql"))
        ' Switch to a new empty folder before Query runs, so the relative "scott.db" in this class
        ' and in the program's shared connection both resolve to a new file there.
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Query(schema)
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        ' Only one dialog is closed and counted per 100 ms tick.
                                        ' The Windows Forms timer still ticks while a message box
                                        ' runs its own message loop, so boxes opened inside Show
                                        ' or PerformClick are closed.
                                        If f.Modal AndAlso f.Visible Then f.Close() : dialogs += 1 : Exit For
                                    Next
                                End Sub
        closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        closer.Dispose()
        form.Dispose()
    End Sub

    Private Shared Function Query(ByVal sql As String) As Object
        Using con As New SqliteConnection("Data Source=scott.db"), cmd As New SqliteCommand(sql, con)
            con.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Function Control(ByVal name As String) As Object
        Return form.Controls(name)
    End Function

    Private Function Choose(ByVal index As Integer) As DataTable
        Control("ComboBox1").SelectedIndex = index
        ' Setting SelectedIndex does not raise SelectionChangeCommitted, so the protected raiser
        ' is invoked through reflection to act like a user's choice.
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Control("ComboBox1"), {EventArgs.Empty})
        Return Control("DataGrid1").DataSource
    End Function

    <Fact>
    Public Sub LoadListsTheDepartments()
        form.Show()
        Dim combo As ComboBox = Control("ComboBox1")
        Assert.Equal({"ACCOUNTING", "RESEARCH", "SALES"}, combo.Items.Cast(Of Object).Select(Function(item) combo.GetItemText(item)))
    End Sub

    <Fact>
    Public Sub ChoosingADepartmentReplacesTheEmployees()
        form.Show()
        Assert.Null(Control("DataGrid1").DataSource)
        ' SQLite hands integers back as Int64, so the expected empno values are Long literals.
        Assert.Equal({7369L, 7566L}, Choose(1).Rows.Cast(Of DataRow).Select(Function(row) row("empno")))
        Assert.Equal({7499L, 7521L}, Choose(2).Rows.Cast(Of DataRow).Select(Function(row) row("empno")))
    End Sub

    <Fact>
    Public Sub ApplyWritesEditsDeletionsAndAdditions()
        form.Show()
        ' This first Apply runs before any department is chosen, and it must raise no message box,
        ' because dialogs is checked after both clicks.
        Control("Button1").PerformClick()
        Dim emp = Choose(2)
        emp.Rows(0)("sal") = 1700
        emp.Rows(1).Delete()
        ' Values are placed by column position, so this relies on the grid's table ordering empno,
        ' ename, sal, hiredate.
        emp.Rows.Add(7900, "JAMES", 950, New Date(1981, 12, 3))
        Control("Button1").PerformClick()
        Assert.Equal(0, dialogs)
        Assert.Equal(1700.0, Query("select sal from emp where empno = 7499"))
        Assert.Equal(0L, Query("select count(*) from emp where empno = 7521"))
        Assert.Equal("JAMES", Query("select ename from emp where empno = 7900"))
    End Sub

    <Fact>
    Public Sub CloseHidesTheForm()
        form.Show()
        Control("Button3").PerformClick()
        Assert.False(form.Visible)
    End Sub

    <Fact>
    Public Sub LoadWithoutTablesShowsTheErrors()
        ' With both tables gone, loading is expected to show exactly two error boxes and leave the
        ' combo empty.
        Query("drop table emp; drop table dept")
        form.Show()
        Assert.Equal(2, dialogs)
        Assert.Equal(0, Control("ComboBox1").Items.Count)
    End Sub

    <Fact>
    Public Sub ApplyOfADuplicateEmpnoShowsTheErrorsAndKeepsEmp()
        form.Show()
        ' 7369 already exists in emp, so saving this row fails. The count and the name check that
        ' the rows in emp stay unchanged.
        Choose(0).Rows.Add(7369, "DUP")
        Control("Button1").PerformClick()
        Assert.Equal(2, dialogs)
        Assert.Equal(6L, Query("select count(*) from emp"))
        Assert.Equal("SMITH", Query("select ename from emp where empno = 7369"))
    End Sub
End Class
