Imports System.Data.SQLite
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the programs' own forms as a user would: clicks, keys, and answers to the windows they
''' open; makes books from the template.
''' </summary>
Module UI
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' Runs act; each message box it opens is closed and its text returned, each other new window
    ''' is handed to answer.
    ''' </summary>
    Function Answering(ByVal act As Action, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Dim said As New List(Of String)
        Dim known As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If known.Contains(f) OrElse Not f.Visible Then Continue For
                                   known.Add(f)
                                   If f.GetType.Name = "MessageBoxForm" Then
                                       said.Add(f.GetType.GetField("msgbox_text", Hidden).GetValue(f))
                                       f.Close()
                                   ElseIf answer IsNot Nothing Then
                                       answer(f)
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            act()
            Application.DoEvents()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return said
    End Function

    Sub Click(ByVal c As Control)
        c.GetType.GetMethod("OnClick", Hidden).Invoke(c, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    Sub DoubleClick(ByVal c As Control)
        c.GetType.GetMethod("OnDoubleClick", Hidden).Invoke(c, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    Sub Press(ByVal f As Control, ByVal k As Keys)
        f.GetType.GetMethod("OnKeyDown", Hidden).Invoke(f, {New KeyEventArgs(k)})
        Application.DoEvents()
    End Sub

    Function Field(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType.GetField(name, Hidden).GetValue(o)
    End Function

    ''' <summary>
    ''' A copy of the template in a folder of its own; sql, with @p0, @p1 ... for values, runs on it.
    ''' </summary>
    Function MakeBook(ByVal sql As String, ByVal ParamArray values() As Object) As String
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath, "koobtests", Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim book = IO.Path.Combine(folder, "book.koob")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "KoobTemplate.koob"), book)
        If sql <> "" Then Query(book, sql, values)
        Return book
    End Function

    Function Query(ByVal book As String, ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using cn As New SQLiteConnection("Data Source=" & book & ";Version=3;")
            cn.Open()
            Using cm As New SQLiteCommand(sql, cn)
                For i = 0 To values.Length - 1
                    cm.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Return cm.ExecuteScalar
            End Using
        End Using
    End Function
End Module
