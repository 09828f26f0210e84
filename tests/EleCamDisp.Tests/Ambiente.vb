' The tests' helpers: a data folder made from the shipped schema, its rows, and modal windows
' answered when they open, as a user would.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Ambiente
    ' Makes an empty data folder from Schema.sql and a working folder with DOC in it, and points
    ' the program at them as the README's start does. The print menu starts anew too, as in a new
    ' run of the program: under Mono its PrintDocument keeps the first of print and preview.
    Sub NuovoAmbiente()
        Global.EleCamDisp.My.MyProject.Forms.SHMenuStampa = Nothing
        Dim Radice As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim Dati As String = Path.Combine(Radice, "dati")
        Directory.CreateDirectory(Dati)
        Directory.CreateDirectory(Path.Combine(Radice, "DOC"))
        Environment.CurrentDirectory = Dati
        Using Connessione As New SqliteConnection("Data Source=:memory:")
            Connessione.Open()
            Using Comando As New SqliteCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Schema.sql")), Connessione)
                Comando.ExecuteNonQuery()
            End Using
        End Using
        Environment.CurrentDirectory = Radice
        Environment.SetEnvironmentVariable("SHDATI", Dati & "/")
        For Each Nome In {"PcLocal", "PCLocal", "PClocal"}
            Environment.SetEnvironmentVariable(Nome, "1")
        Next
    End Sub

    Sub Aggiungi(Archivio As String, Tabella As String, ParamArray Valori() As Object)
        Using Connessione As New SqliteConnection("Data Source=" & Environ("SHDATI") & Archivio)
            Connessione.Open()
            Using Comando As New SqliteCommand("INSERT INTO " & Tabella & " VALUES (" & String.Join(", ", Valori.Select(Function(V, I) "@p" & I)) & ")", Connessione)
                For I = 0 To Valori.Length - 1
                    Comando.Parameters.AddWithValue("@p" & I, Valori(I))
                Next
                Comando.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' Two double rooms and a single; a type of another Tipologia that the list leaves out.
    Sub Camere()
        Aggiungi("TipiCamere.mdb", "TipiCamere", 1, "DOPPIA", "Camera doppia", "C")
        Aggiungi("TipiCamere.mdb", "TipiCamere", 1, "SINGOL", "Camera singola", "C")
        Aggiungi("TipiCamere.mdb", "TipiCamere", 1, "SALA01", "Sala riunioni", "S")
        Aggiungi("NumeriCamere.mdb", "NumeriCamere", 1, "101", "DOPPIA", 2)
        Aggiungi("NumeriCamere.mdb", "NumeriCamere", 1, "102", "DOPPIA", 2)
        Aggiungi("NumeriCamere.mdb", "NumeriCamere", 1, "201", "SINGOL", 1)
    End Sub

    Function NuovaFinestra() As ECD_main
        Dim Finestra As New ECD_main
        Finestra.Show()
        Return Finestra
    End Function

    ' Clicks a button that opens a modal window and hands that window to Risposta once it shows;
    ' a window that Risposta leaves open is closed.
    Function Dialogo(Pulsante As Button, Optional Risposta As Action(Of Form) = Nothing) As Form
        Dim Aperto As Form = Nothing
        Dim Gestore As EventHandler =
            Sub()
                Dim Ultimo As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(F) F.Visible)
                If Aperto IsNot Nothing OrElse Ultimo Is Nothing OrElse Ultimo Is Pulsante.FindForm() Then Return
                Aperto = Ultimo
                If Risposta IsNot Nothing Then Risposta(Aperto)
                If Aperto.Visible Then Aperto.Close()
            End Sub
        AddHandler Application.Idle, Gestore
        Pulsante.PerformClick()
        RemoveHandler Application.Idle, Gestore
        Assert.NotNull(Aperto)
        Return Aperto
    End Function

    ' The main window's Stampa for a period, the print menu handed to Menu; returns the report.
    Function Stampa(Finestra As ECD_main, Dal As Date, Al As Date, Optional Menu As Action(Of SHMenuStampa) = Nothing) As String()
        Finestra.DT1.Value = Dal
        Finestra.DT2.Value = Al
        Dim Aperto As Form = Dialogo(Finestra.Button1, Sub(F) If Menu IsNot Nothing Then Menu(F))
        Assert.IsType(Of SHMenuStampa)(Aperto)
        Return File.ReadAllLines("fd1")
    End Function

    ' A row of the report as CreaLista writes it.
    Function Riga(Camera As String, Tipo As String, Letti As Integer, Dal As String, Al As String) As String
        Dim B As String = Chr(179)
        Return B & Camera.PadLeft(7) & " " & B & " " & Tipo & " " & B & CStr(Letti).PadLeft(6) & " " & B & " " & Dal & " " & B & " " & Al & " " & B
    End Function
End Module
