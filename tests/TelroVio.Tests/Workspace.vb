''' <summary>
''' A new temporary folder as the current folder, holding iswa.sqlite3 made from the shipped
''' Model1.sql with the given glyphs (codes 1, 2, ...) in font_svg1_original, and the program's
''' Refactor window shown, whose buttons are pressed as a user presses them.
''' </summary>
Public Class Workspace
    Implements IDisposable

    Private ReadOnly StartFolder As String = Environment.CurrentDirectory
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Public ReadOnly Window As New Refactor

    Public Sub New(ParamArray Glyphs As String())
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        Using Connection As New SQLiteConnection("data source=iswa.sqlite3"), Command = Connection.CreateCommand
            Connection.Open()
            Command.CommandText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Model1.sql"))
            Command.ExecuteNonQuery()
            Command.CommandText = "INSERT INTO font_svg1_original (code, glyph) VALUES (@code, @glyph)"
            For Code = 1 To Glyphs.Length
                Command.Parameters.AddWithValue("@code", Code)
                Command.Parameters.AddWithValue("@glyph", Glyphs(Code - 1))
                Command.ExecuteNonQuery()
                Command.Parameters.Clear()
            Next
        End Using
        Window.Show()
    End Sub

    ''' <summary>
    ''' Types into the window's text box of that name.
    ''' </summary>
    Public Sub Enter(TextBoxName As String, Text As String)
        Window.Controls(TextBoxName).Text = Text
    End Sub

    ''' <summary>
    ''' Presses the window's button of that name, closes the message box that it shows and
    ''' returns its text (Nothing where none was shown).
    ''' </summary>
    Public Function Press(ButtonName As String) As String
        Dim Message As String = Nothing
        Using Closer As New Timer With {.Interval = 50}
            AddHandler Closer.Tick,
                Sub()
                    Dim Box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x IsNot Window)
                    If Box IsNot Nothing Then
                        Message = CStr(Box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box))
                        Box.Close()
                    End If
                End Sub
            Closer.Start()
            CType(Window.Controls(ButtonName), Button).PerformClick()
        End Using
        Return Message
    End Function

    ''' <summary>
    ''' The rows of a query on iswa.sqlite3, each as its columns joined by "|".
    ''' </summary>
    Public Function Rows(Query As String) As List(Of String)
        Dim Result As New List(Of String)
        Using Connection As New SQLiteConnection("data source=iswa.sqlite3"), Command = Connection.CreateCommand
            Connection.Open()
            Command.CommandText = Query
            Using Reader = Command.ExecuteReader
                While Reader.Read
                    Result.Add(String.Join("|", Enumerable.Range(0, Reader.FieldCount).Select(Function(x) Reader(x).ToString)))
                End While
            End Using
        End Using
        Return Result
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Window.Dispose()
        Environment.CurrentDirectory = StartFolder
        Directory.Delete(Folder, True)
    End Sub
End Class
