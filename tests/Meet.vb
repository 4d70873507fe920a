''' <summary>
''' Builds a meet folder from stubs/Swim01.sql, opens the start screen on it the way the program
''' starts, and finds the program's windows and controls.
''' </summary>
Module Meet
    Public Function Create() As String
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "meet-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim script As String = IO.File.ReadAllText(IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "Swim01.sql"))
        Change(IO.Path.Combine(folder, "Swim01.mdb"), script)
        Return folder
    End Function

    Public Sub Change(ByVal file As String, ByVal sql As String, ParamArray values() As Object)
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file)
            cn.Open()
            Using cm = cn.CreateCommand()
                cm.CommandText = sql
                For Each v In values
                    cm.Parameters.Add(New Mono.Data.Sqlite.SqliteParameter() With {.Value = v})
                Next
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Function StartScreen(ByVal folder As String) As YouTubeLiveTiming.SelectMDB
        YouTubeLiveTiming.My.Settings.ResultFile = folder
        Dim f As New YouTubeLiveTiming.SelectMDB
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Public Function Find(Of T As Control)(ByVal owner As Control, ByVal name As String) As T
        Return CType(owner.Controls.Find(name, True)(0), T)
    End Function

    Public Function Open(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    Public Sub CloseAll()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
    End Sub
End Module

''' <summary>
''' Each test starts from a fresh copy of the sample meet and leaves no window open.
''' </summary>
<Apartment(Threading.ApartmentState.STA)>
Public MustInherit Class MeetTest
    Protected folder As String

    <SetUp>
    Public Sub MakeMeet()
        folder = Meet.Create()
    End Sub

    <TearDown>
    Public Sub CloseForms()
        Meet.CloseAll()
    End Sub
End Class
