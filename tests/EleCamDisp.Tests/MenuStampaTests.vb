' The print menu's jobs, through the menu as the main window's Stampa opens it, and the rules that
' Converti1 and ConvertiXLS rest on.
Public Class MenuStampaTests
    Implements IDisposable

    ''' <summary>
    ''' This window is made after the environment and is closed by Dispose, which xUnit calls after
    ''' each test.
    ''' </summary>
    Private ReadOnly Finestra As ECD_main
    ''' <summary>
    ''' This is the row for room 101 over the 1st to the 3rd, which the printed PDF and the CSV test
    ''' look for.
    ''' </summary>
    Private ReadOnly Riga101 As String = Riga("101", "DOPPIA", 2, "01/03/2027", "03/03/2027")

    Public Sub New()
        NuovoAmbiente()
        Camere()
        Finestra = NuovaFinestra()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Finestra.Close()
    End Sub

    <Fact>
    Public Sub Stampa_StampaIlReportInOrizzontale()
        Dim Cartella As String = Path.Combine(Environ("HOME"), "PDF")
        ' Files already in the folder are noted so that only a file made by this print counts.
        Dim Prima As String() = If(Directory.Exists(Cartella), Directory.GetFiles(Cartella), {})
        Dim Orizzontale As Boolean
        Stampa(Finestra, #3/1/2027#, #3/3/2027#,
               Sub(Menu)
                   ' With CheckBox1 checked, the print must be landscape; PrintPage reports the
                   ' page settings that were actually used.
                   Menu.CheckBox1.Checked = True
                   AddHandler Menu.PDoc.PrintPage, Sub(S, E) Orizzontale = E.PageSettings.Landscape
                   ' Button1 opens the print dialog, and its AcceptButton confirms the print.
                   Dialogo(Menu.Button1, Sub(D) D.AcceptButton.PerformClick())
               End Sub)
        Assert.True(Orizzontale)
        Dim Testo As String = ""
        ' This polls once a second for up to 60 seconds. pdftotext -layout keeps the columns and
        ' writes to standard output; a file that is still being written makes it exit with a
        ' non-zero code, and the loop tries again.
        For I = 1 To 60
            Threading.Thread.Sleep(1000)
            Dim Nuovo As String = If(Directory.Exists(Cartella), Directory.GetFiles(Cartella).Except(Prima).FirstOrDefault(), Nothing)
            If Nuovo Is Nothing Then Continue For
            Dim Pdftotext As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & Nuovo & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Testo = Pdftotext.StandardOutput.ReadToEnd()
            Pdftotext.WaitForExit()
            If Pdftotext.ExitCode = 0 Then Exit For
        Next
        ' The separator Chr(179) is looked for as "|", which is what Converti1 turns it into.
        Assert.Contains(Riga101.Replace(Chr(179), "|"), Testo)
    End Sub

    <Fact>
    Public Sub Anteprima_MostraLePagine()
        ' These 121 rooms plus the 3 from Camere give 124 rows; with the 5 heading and frame
        ' lines, that makes the 129 lines that the assert below counts.
        For Camera = 300 To 420
            Aggiungi("NumeriCamere.mdb", "NumeriCamere", 1, CStr(Camera), "SINGOL", 1)
        Next
        Dim Pagine As Integer
        Dim Anteprima As Form = Nothing
        Dim Aperto As SHMenuStampa = Nothing
        Stampa(Finestra, #3/1/2027#, #3/2/2027#,
               Sub(Menu)
                   Aperto = Menu
                   ' Each PrintPage call is one page drawn by the preview.
                   AddHandler Menu.PDoc.PrintPage, Sub(S, E) Pagine += 1
                   Anteprima = Dialogo(Menu.Button2,
                                       Sub(D)
                                           ' This pumps messages every 50 ms, for at most 100
                                           ' rounds, until the preview has drawn a page; then
                                           ' Dialogo closes the preview.
                                           For I = 1 To 100
                                               If Pagine > 0 Then Exit For
                                               Application.DoEvents()
                                               Threading.Thread.Sleep(50)
                                           Next
                                       End Sub)
               End Sub)
        Assert.IsType(Of PrintPreviewDialog)(Anteprima)
        ' 129 lines of report: two pages.
        Assert.Equal(2, Pagine)
        ' What the preview's own print button prints next is converted too.
        Assert.Equal(Aperto.Converti1(Aperto.RTB.Text), GetType(SHMenuStampa).GetField("STP", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Aperto))
    End Sub

    <Fact>
    Public Sub Word_CopiaIlReport()
        ' The Word button copies fd1 byte for byte into the DOC folder that NuovoAmbiente made.
        Stampa(Finestra, #3/1/2027#, #3/3/2027#, Sub(Menu) Apri(Menu.Button3))
        Assert.Equal(File.ReadAllText("fd1"), File.ReadAllText("DOC/fd1.doc"))
    End Sub

    <Fact>
    Public Sub Excel_ScriveIlCsv()
        Stampa(Finestra, #3/1/2027#, #3/3/2027#, Sub(Menu) Apri(Menu.Button4))
        ' In the CSV, each column separator of the report line becomes a comma and the padding is
        ' kept.
        Assert.Contains(",    101 , DOPPIA ,     2 , 01/03/2027 , 03/03/2027 ,", File.ReadAllLines("fd1.csv"))
    End Sub

    <Fact>
    Public Sub Fine_ChiudeIlMenu()
        Dim Visibile As Boolean = True
        Stampa(Finestra, #3/1/2027#, #3/3/2027#,
               Sub(Menu)
                   ' Fine hides the menu but leaves the main window open.
                   Menu.Button5.PerformClick()
                   Visibile = Menu.Visible
               End Sub)
        Assert.False(Visibile)
        Assert.True(Finestra.Visible)
    End Sub

    <Fact>
    Public Sub Traduzione_AlCaricamentoTraduceEAggiungeITestiNuovi()
        ' "&Stampa" is stored without the trailing space that "&Fine " has; the asserts below show
        ' that both are matched and that neither gets a new row.
        Aggiungi("Multilingua.mdb", "Multilingua", 1, "&Stampa", "&Print", " ", " ", " ", " ")
        Aggiungi("Multilingua.mdb", "Multilingua", 1, "&Fine ", "&End", " ", " ", " ", " ")
        Dim Menu As New SHMenuStampa With {.SHLingua = "UK"}
        Menu.Show()
        Assert.Equal({"&Print", "&Anteprima", "&End"}, {Menu.Button1.Text, Menu.Button2.Text, Menu.Button5.Text})
        Menu.Close()
        Dim Testi As New List(Of String)
        Using Connessione As New SqliteConnection("Data Source=" & Environ("SHDATI") & "Multilingua.mdb")
            Connessione.Open()
            Using Lettore = New SqliteCommand("SELECT Testo1 FROM Multilingua", Connessione).ExecuteReader()
                While Lettore.Read()
                    Testi.Add(Lettore.GetString(0))
                End While
            End Using
        End Using
        ' The untranslated "&Anteprima" is added as a new row, with a trailing space, and the
        ' button keeps its Italian text.
        Assert.Contains("&Anteprima ", Testi)
        Assert.DoesNotContain("&Stampa ", Testi)
        Assert.Single(Testi.Where(Function(T) T = "&Fine "))
    End Sub

    <Fact>
    Public Sub Converti1_CaratteriDelRiquadroCediglieEMaiuscoleAccentate()
        Dim Menu As New SHMenuStampa
        ' By the expected text, the four frame codes become -, |, - and |, É becomes é, ´ becomes
        ' an apostrophe, and ç is dropped.
        Assert.Equal("-|-| PERCHé SI' faade |", Menu.Converti1(Chr(218) & Chr(179) & Chr(196) & Chr(195) & " PERCHÉ SI´ façade " & Chr(179)))
        Assert.Equal("ab", Menu.Converti1("aççb"))
    End Sub

    <Fact>
    Public Sub ConvertiXLS_SeparatoreVirgolaDecimalePuntoDelleMigliaEMeno()
        Dim Menu As New SHMenuStampa
        File.WriteAllText("prova", Chr(179) & " 1.234,50 " & Chr(179) & " -5 " & Chr(180) & " a-b 1,5 " & Chr(180) & vbCrLf)
        Menu.ConvertiXLS("prova")
        ' The thousands dot is dropped and the decimal comma becomes a dot; the minus in "-5" is
        ' kept, while the one in "a-b" and the comma in "1,5" become spaces.
        Assert.Equal(",€1234.50 , -5   a b 1 5 ,", File.ReadAllLines("fd1.csv")(0))
        Directory.CreateDirectory("IMPOSTAZIONI")
        ' The first line of this settings file replaces the comma as the separator.
        File.WriteAllText("IMPOSTAZIONI/SeparatoreXLS.txt", ";" & vbCrLf)
        Menu.ConvertiXLS("prova")
        Assert.Equal(";€1234.50 ; -5   a b 1 5 ;", File.ReadAllLines("fd1.csv")(0))
        ' A cell with no space before its amount, and lines that begin with a comma or a dot.
        File.WriteAllText("prova", Chr(179) & "12,50" & Chr(179) & vbCrLf & ",50" & vbCrLf & ".50" & vbCrLf)
        Menu.ConvertiXLS("prova")
        ' "12,50" still becomes "12.50" with no space before it. A comma that opens a line becomes
        ' a space, and a dot that opens a line is kept.
        Assert.Equal({";12.50;", " 50", ".50"}, File.ReadAllLines("fd1.csv"))
    End Sub

    ' Word and Excel open their file with the program for it, which Mono's Process.Start can't
    ' reach (Win32Exception); the file is written before.
    Private Shared Sub Apri(Pulsante As Button)
        Try
            ' The file is written before the program that would open it is started, so swallowing
            ' the Win32Exception still leaves it in place to check.
            Pulsante.PerformClick()
        Catch Ex As ComponentModel.Win32Exception
        End Try
    End Sub
End Class
