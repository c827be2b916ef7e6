Module Module1
    ''' <summary>
    ''' The one connection that the forms share, to the database in the current folder.
    ''' </summary>
    Public con As New OracleConnection("Data Source=scott.db")

    Sub Main()
        ' ShowDialog returns once Form5 is hidden (閉じる), and the program ends with it.
        Dim form As New Form5
        form.ShowDialog()
    End Sub
End Module
