' The main window's jobs: start, sort keys, Stampa, Enter, Esci, and the rules the list rests on.
Public Class ListaTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test starts from an empty data folder
    ''' made from the schema and holding only the rooms and room types that Camere adds.
    ''' </summary>
    Public Sub New()
        NuovoAmbiente()
        Camere()
    End Sub

    <Fact>
    Public Sub Avvio_MostraITipiDiCameraDelleDati()
        Dim Finestra = NuovaFinestra()
        ' After "<tutte>", the expected entries are the type-C rows in the order they were
        ' inserted, each with its code and description joined by one space.
        Assert.Equal({"<tutte>", "DOPPIA Camera doppia", "SINGOL Camera singola"}, Finestra.ComboBox3.Items.Cast(Of String)())
        Finestra.Close()
    End Sub

    <Fact>
    Public Sub Stampa_ScriveIPeriodiLiberiEApreIlMenu()
        ' Header 7 books room 102 from the 3rd to the 6th, so the week splits 102 into two free
        ' periods: from the 1st to the 3rd and from the 6th to the 8th.
        Aggiungi("Scheda_Prenotazione.mdb", "Scheda_Prenotazione", 1, 7, "C")
        Aggiungi("Camere_Prenotazione.mdb", "Camere_Prenotazione", 1, 7, "102", "C", 2, "20270303", "20270306")
        Dim Finestra = NuovaFinestra()
        Dim Report = Stampa(Finestra, #3/1/2027#, #3/8/2027#)
        Assert.Equal("ELENCO CAMERE DISPONIBILI DAL 01/03/2027 AL 08/03/2027", Report(0))
        ' Every line after the title must be as wide as the third, so the frame and the rows line
        ' up.
        Assert.All(Report.Skip(1), Sub(Linea) Assert.Equal(Report(2).Length, Linea.Length))
        ' Skip(4) and Length - 5 leave out four lines above the rows and one below them; rooms 101
        ' and 201 have no bookings, so each is free for the whole period.
        Assert.Equal({Riga("101", "DOPPIA", 2, "01/03/2027", "08/03/2027"),
                      Riga("102", "DOPPIA", 2, "01/03/2027", "03/03/2027"),
                      Riga("102", "DOPPIA", 2, "06/03/2027", "08/03/2027"),
                      Riga("201", "SINGOL", 1, "01/03/2027", "08/03/2027")}, Report.Skip(4).Take(Report.Length - 5))
        Finestra.Close()
    End Sub

    <Fact>
    Public Sub ChiaviDiOrdinamento_AggiunteUnaVoltaERimosseColClic()
        Dim Finestra = NuovaFinestra()
        ' Choosing index 1 a second time adds nothing, so the list keeps the two keys in the order
        ' they were first chosen.
        Finestra.ComboBox1.SelectedIndex = 1
        Finestra.ComboBox1.SelectedIndex = 2
        Finestra.ComboBox1.SelectedIndex = 1
        Assert.Equal({"Numero camera", "Tipo camera"}, Finestra.ListBox1.Items.Cast(Of String)())
        ' A key is removed by selecting it and then clicking the list.
        Finestra.ListBox1.SelectedIndex = 0
        Evento(Finestra.ListBox1, "OnClick", EventArgs.Empty)
        Assert.Equal({"Tipo camera"}, Finestra.ListBox1.Items.Cast(Of String)())
        Finestra.Close()
    End Sub

    <Fact>
    Public Sub Invio_PassaAdAllaDataPoiAStampa()
        Dim Finestra = NuovaFinestra()
        ' Char 13 is Enter: it moves focus from DT1 to DT2 and then to Button1, the button that
        ' the Stampa helper clicks.
        Evento(Finestra.DT1, "OnKeyPress", New KeyPressEventArgs(Chr(13)))
        Assert.Same(Finestra.DT2, Finestra.ActiveControl)
        Evento(Finestra.DT2, "OnKeyPress", New KeyPressEventArgs(Chr(13)))
        Assert.Same(Finestra.Button1, Finestra.ActiveControl)
        Finestra.Close()
    End Sub

    <Fact>
    Public Sub Esci_ChiudeIlProgramma()
        Dim Finestra = NuovaFinestra()
        ' A form shown with Show is disposed when it closes, so IsDisposed proves that Esci closed
        ' the main window.
        Finestra.Button8.PerformClick()
        Assert.True(Finestra.IsDisposed)
    End Sub

    <Fact>
    Public Sub CtrlDispo3_RegoleDellaNotte()
        ' By the asserts, CtrlDispo3 gives 1 for a free night and 0 for a blocked one. Room 101 is
        ' out of service from the 5th to the 7th. Booking header 9 for room 201 is never added.
        ' The guests in 101 (flag N) and 102 (flag S) stay from the 1st to the 3rd.
        Aggiungi("Generico.mdb", "Camere_Inagibili", 1, "101", "20270305", "20270307")
        Aggiungi("Scheda_Prenotazione.mdb", "Scheda_Prenotazione", 1, 7, "C")
        Aggiungi("Camere_Prenotazione.mdb", "Camere_Prenotazione", 1, 7, "102", "C", 2, "20270303", "20270306")
        Aggiungi("Camere_Prenotazione.mdb", "Camere_Prenotazione", 1, 9, "201", "C", 1, "20270303", "20270306")
        Aggiungi("Scheda_Cliente.mdb", "Scheda_Cliente", 1, 4, 0, "101", "N", "20270301", "20270303")
        Aggiungi("Scheda_Cliente.mdb", "Scheda_Cliente", 1, 5, 0, "102", "S", "20270301", "20270303")
        ' The window is never shown, so its Load handler does not run; these checks read the data
        ' only through CtrlDispo3.
        Dim Finestra As New ECD_main
        ' A guest still in the room blocks it; one who has left does not.
        Assert.Equal(0, Finestra.CtrlDispo3("101", "02/03/2027", "03/03/2027", "O", 0))
        Assert.Equal(1, Finestra.CtrlDispo3("102", "02/03/2027", "03/03/2027", "O", 0))
        ' Out of service from the 5th to the 7th: the end day blocks too.
        Assert.Equal(1, Finestra.CtrlDispo3("101", "04/03/2027", "05/03/2027", "O", 0))
        Assert.Equal(0, Finestra.CtrlDispo3("101", "07/03/2027", "08/03/2027", "O", 0))
        Assert.Equal(1, Finestra.CtrlDispo3("101", "08/03/2027", "09/03/2027", "O", 0))
        ' Booked from the 3rd to the 6th: the departure day is free.
        Assert.Equal(0, Finestra.CtrlDispo3("102", "05/03/2027", "06/03/2027", "O", 0))
        ' The night from the 5th to the 6th starts inside the booking and is blocked, while the
        ' night from the 6th to the 7th starts on the departure day and is free.
        Assert.Equal(1, Finestra.CtrlDispo3("102", "06/03/2027", "07/03/2027", "O", 0))
        ' A booking row whose header is gone does not block.
        Assert.Equal(1, Finestra.CtrlDispo3("201", "04/03/2027", "05/03/2027", "O", 0))
    End Sub

    <Fact>
    Public Sub Stampa_FiltraPerTipoOrdinaPerChiaviEConPeriodoVuotoNonHaRighe()
        Aggiungi("Scheda_Prenotazione.mdb", "Scheda_Prenotazione", 1, 7, "C")
        Aggiungi("Camere_Prenotazione.mdb", "Camere_Prenotazione", 1, 7, "102", "C", 2, "20270303", "20270306")
        Dim Finestra = NuovaFinestra()
        ' Index 1 keeps only DOPPIA. Key 4 is chosen first and then Numero camera, and the
        ' expected order fits sorting by end date and then by room: 102, which ends on the 3rd,
        ' comes before 101 and 102, which end on the 8th.
        Finestra.ComboBox3.SelectedIndex = 1
        Finestra.ComboBox1.SelectedIndex = 4
        Finestra.ComboBox1.SelectedIndex = 1
        Dim Report = Stampa(Finestra, #3/1/2027#, #3/8/2027#)
        Assert.Equal({Riga("102", "DOPPIA", 2, "01/03/2027", "03/03/2027"),
                      Riga("101", "DOPPIA", 2, "01/03/2027", "08/03/2027"),
                      Riga("102", "DOPPIA", 2, "06/03/2027", "08/03/2027")}, Report.Skip(4).Take(Report.Length - 5))
        ' The work table was emptied after the first list, and a period that ends before it
        ' begins has no rows.
        Assert.Equal(5, Stampa(Finestra, #3/8/2027#, #3/1/2027#).Length)
        Finestra.Close()
    End Sub

    Private Shared Sub Evento(Controllo As Control, Metodo As String, Argomenti As EventArgs)
        ' The protected On* method is looked up on Control and invoked, which raises the event as
        ' user input would; any method that Control itself does not declare is not found.
        GetType(Control).GetMethod(Metodo, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Controllo, {Argomenti})
    End Sub
End Class
