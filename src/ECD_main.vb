''' <summary>
''' Lists which rooms of hotel 1 are free over a chosen date range and prints the free periods as a
''' text table. On load and after each run, the form deletes and recreates the TabCamDispo.mdb
''' scratch database through CreaTabella, so every run starts with an empty TabCamDispo table.
''' Button1 passes the two picker dates and the chosen room type to CreaLista. CreaLista asks
''' CtrlDispo3, night by night, whether each room is free, merges consecutive free nights into
''' TabCamDispo rows, then reads them back in the order built in ListBox1 and writes them to a file.
''' Dates are compared as yyyyMMdd text throughout.
''' </summary>
Public Class ECD_main
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Every database in the form is opened through the first workspace of this engine.
    ''' </summary>
    Friend DAODBEngine_definst As New DAO.DBEngine
    ''' <summary>
    ''' DBHot and RSHot are used only during Load, to fill the room-type list.
    ''' </summary>
    Dim DBHot As DAO.Database
    Dim RSHot As DAO.Recordset

    ''' <summary>
    ''' Creates the database only when the file is missing, so Load and Button1_Click delete the
    ''' file first to get an empty table.
    ''' </summary>
    Sub CreaTabella()
        Dim DBTemp As DAO.Database
        Dim TableDefTemp As DAO.TableDef

        If Dir(Environ("SHDATI") & "TabCamDispo.mdb") = "" Then
            DBTemp = DAODBEngine_definst.Workspaces(0).CreateDatabase(Environ("SHDATI") & "TabCamDispo.mdb", ";LANGID=0x0409;CP=1252;COUNTRY=0")
            TableDefTemp = DBTemp.CreateTableDef("TabCamDispo")
            TableDefTemp.Fields.Append(TableDefTemp.CreateField("NumeroHotel", vbInteger))
            TableDefTemp.Fields.Append(TableDefTemp.CreateField("NumeroCamera", 10, 6))
            TableDefTemp.Fields.Append(TableDefTemp.CreateField("TipoCamera", 10, 6))
            TableDefTemp.Fields.Append(TableDefTemp.CreateField("Letti", vbInteger))
            ' DataDal and DataAl are sized 8 to hold the yyyyMMdd strings that CreaLista writes.
            TableDefTemp.Fields.Append(TableDefTemp.CreateField("DataDal", 10, 8))
            TableDefTemp.Fields.Append(TableDefTemp.CreateField("DataAl", 10, 8))
            DBTemp.TableDefs.Append(TableDefTemp)
            DBTemp.Close()
        End If
    End Sub

   Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Me.Dispose()
        Me.Close()
    End Sub

   Private Sub ECD_main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DT1.Value = Now
        DT2.Value = Now

        ' CreaTabella skips an existing file, so without this delete the rows left by a previous
        ' session would be listed again.
        If Dir(Environ("SHDATI") & "TabCamDispo.mdb") > "" Then Kill(Environ("SHDATI") & "TabCamDispo.mdb")
        CreaTabella()

        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("Data inizio")
        ComboBox1.Items.Add("Numero camera")
        ComboBox1.Items.Add("Tipo camera")
        ComboBox1.Items.Add("Posti letto")
        ComboBox1.Items.Add("Data fine")
        ' These five captions are the exact strings CreaLista's Select Case turns into sort
        ' columns.
        ComboBox1.Text = ComboBox1.Items.Item(0)

        ListBox1.Items.Clear()
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add("<tutte>")
        DBHot = DAODBEngine_definst.Workspaces(0).OpenDatabase(Environ("SHDATI") & "TipiCamere.mdb")
        RSHot = DBHot.OpenRecordset("Select * From TipiCamere Where NumeroHotel = 1 and Tipologia = 'C' Order by Sigla;", DAO.RecordsetTypeEnum.dbOpenDynaset)
        ' The query already limits rows to hotel 1, so FindFirst and FindNext with the same
        ' criterion walk every row in Sigla order.
        RSHot.FindFirst("NumeroHotel = 1")
        Do Until RSHot.NoMatch
            ' Sigla is padded to seven columns before the description, so Left(…, 6) in
            ' Button1_Click recovers the code part of the chosen item.
            ComboBox3.Items.Add(RSHot.Fields("Sigla").Value.ToString & Space(7 - Len(RSHot.Fields("Sigla").Value.ToString)) & RSHot.Fields("Descrizione").Value.ToString)
            RSHot.FindNext("NumeroHotel = 1")
        Loop
        DBHot.Close()
        ComboBox3.Text = ComboBox3.Items.Item(0)

        DT1.Focus()
    End Sub

    Private Sub DT1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DT1.KeyPress
        ' Enter moves focus from DT1 to DT2 to Button1, so a search can be run from the keyboard.
        If e.KeyChar = vbCr Then DT2.Focus()
    End Sub

    Private Sub DT2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DT2.KeyPress
        If e.KeyChar = vbCr Then Button1.Focus()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' For the first item "<tutte>", Left(…, 6) yields "<tutte", which is the value CreaLista
        ' tests for.
        CreaLista(DT1.Value.ToString, DT2.Value.ToString, Microsoft.VisualBasic.Left(ComboBox3.Text, 6))
        ' CreaLista returns only after its modal dialog closes, and recreating the table then
        ' keeps the next search from appending to these rows.
        If Dir(Environ("SHDATI") & "TabCamDispo.mdb") > "" Then Kill(Environ("SHDATI") & "TabCamDispo.mdb")
        CreaTabella()

    End Sub

    Function CreaStringa(ByVal I As Integer, ByVal T As String) As String
        Dim I1 As Integer
        Dim S As String

        S = ""
        For I1 = 1 To I
            S = S & T
        Next
        CreaStringa = S
    End Function

    ''' <summary>
    ''' Returns 1 when Camera is free between Data1 and Data2 and 0 otherwise. Dispo starts at 1,
    ''' and each of the three sources checked below can clear it.
    ''' </summary>
    Function CtrlDispo3(ByVal Camera As String, ByVal Data1 As String, ByVal Data2 As String, ByVal Tipo As String, ByVal Codice As Long) As Integer
        Dim DBCamDispo As DAO.Database
        Dim RSCamDispo As DAO.Recordset
        Dim DBScrivania As DAO.Database
        Dim RSScrivania As DAO.Recordset

        Dim Dispo As Integer = 1
        Dim D1 As String
        Dim D2 As String

    'ESCLUDO ULTIMA GIORNATA IN QUANTO NON VIENE CALCOLATA NEL PRENOTATO
        D1 = Mid(Data1, 7, 4) & Mid(Data1, 4, 2) & Mid(Data1, 1, 2)
        ' Both dd/MM/yyyy inputs become yyyyMMdd, so the string comparisons < and > in the queries
        ' below follow date order.
        D2 = Mid(Data2, 7, 4) & Mid(Data2, 4, 2) & Mid(Data2, 1, 2)

        DBScrivania = DAODBEngine_definst.Workspaces(0).OpenDatabase(Environ("SHDATI") & "Generico.mdb")
        ' An out-of-service span blocks the room when it starts before D2 and ends on or after D1.
        RSScrivania = DBScrivania.OpenRecordset("Select NumeroCamera From Camere_Inagibili Where NumeroHotel = 1 and NumeroCamera = '" & Replace(Camera, "'", "''") & "' and DataInizio < '" & D2 & "' and DataFine >= '" & D1 & "'", DAO.RecordsetTypeEnum.dbOpenDynaset)
        If RSScrivania.RecordCount > 0 Then Dispo = 0
        DBScrivania.Close()

    'Se è un'opzione e si sta modificando la stessa non rileva la disponibilità della camera prenotata
        If Tipo <> "O" Or Codice = 0 Then

            ' CreaLista passes Tipo "O" with Codice 0, so this guest check always runs for the
            ' report.
            DBScrivania = DAODBEngine_definst.Workspaces(0).OpenDatabase(Environ("SHDATI") & "Scheda_Cliente.mdb")
            ' The overlap test is half-open, so a guest arriving exactly on D2 or leaving on D1
            ' does not block the room; rows with Partito 'S' are ignored.
            RSScrivania = DBScrivania.OpenRecordset("Select NumeroProgressivo,NumeroPrenotazione From Scheda_Cliente Where NumeroHotel = 1 and NumeroCamera = '" & Replace(Camera, "'", "''") & "' and Partito <> 'S' and DataArrivo < '" & D2 & "' and DataPartenza > '" & D1 & "'", DAO.RecordsetTypeEnum.dbOpenDynaset)
            If RSScrivania.RecordCount > 0 Then
                Dispo = 0
                ' With Codice 0, every visited row has NumeroProgressivo > 0 and the second test
                ' needs Codice > 0, so any matching guest leaves Dispo at 0.
                RSScrivania.FindFirst("NumeroProgressivo > 0")
                Do Until RSScrivania.NoMatch
                    If RSScrivania.Fields("NumeroProgressivo").Value = Codice Or (RSScrivania.Fields("NumeroPrenotazione").Value = Codice And Codice > 0) Then Dispo = 1
                    RSScrivania.FindNext("NumeroProgressivo > 0")
                Loop
            End If
            DBScrivania.Close()

        End If

        DBScrivania = DAODBEngine_definst.Workspaces(0).OpenDatabase(Environ("SHDATI") & "Scheda_Prenotazione.mdb")
        ' This recordset serves only as a lookup of still-active bookings of types C, D, O and R
        ' for the loop below.
        RSScrivania = DBScrivania.OpenRecordset("Select * From Scheda_Prenotazione Where NumeroHotel = 1 and (TipoPrenotazione = 'C' or TipoPrenotazione = 'D' or TipoPrenotazione = 'O' or TipoPrenotazione = 'R')", DAO.RecordsetTypeEnum.dbOpenDynaset)

        DBCamDispo = DAODBEngine_definst.Workspaces(0).OpenDatabase(Environ("SHDATI") & "Camere_Prenotazione.mdb")
        ' This selects room-booking lines for the room that overlap the period and have at least
        ' one person.
        RSCamDispo = DBCamDispo.OpenRecordset("Select NumeroPrenotazione,DataArrivo,DataPartenza From Camere_Prenotazione Where NumeroHotel = 1 and NumeroCamera = '" & Replace(Camera, "'", "''") & "' and NumeroPersone > 0 and (TipoPrenotazione = 'C' or TipoPrenotazione = 'D' or TipoPrenotazione = 'O' or TipoPrenotazione = 'R') and DataArrivo < '" & D2 & "' and DataPartenza > '" & D1 & "'", DAO.RecordsetTypeEnum.dbOpenDynaset)

    'Ricerca se la prenotazione è ancora attiva (O = disponibile)
        RSCamDispo.FindFirst("NumeroPrenotazione > 0")
        Do Until RSCamDispo.NoMatch
            ' A line makes the room busy only if its booking number still exists in
            ' Scheda_Prenotazione and differs from Codice; this step never sets Dispo back to 1.
            RSScrivania.FindFirst("NumeroHotel = 1 and NumeroPrenotazione = " & RSCamDispo.Fields("NumeroPrenotazione").Value)
            If RSScrivania.NoMatch = False Then
                If RSCamDispo.Fields("NumeroPrenotazione").Value <> Codice Then Dispo = 0
            End If
            RSCamDispo.FindNext("NumeroPrenotazione > 0")
        Loop
        DBScrivania.Close()
        DBCamDispo.Close()

        CtrlDispo3 = Dispo
    End Function

    ''' <summary>
    ''' Builds TabCamDispo from per-night availability, then prints it sorted by the ListBox1 keys.
    ''' D1 and D2 are read as dd/MM/yyyy text from their first 10 characters.
    ''' </summary>
    Sub CreaLista(ByVal D1 As String, ByVal D2 As String, ByVal Tipo As String)
        Dim DBTabDispo As DAO.Database
        Dim RSTabDispo As DAO.Recordset
        Dim DBCamere As DAO.Database
        Dim RSCamere As DAO.Recordset
        Dim S1 As String
        Dim Riga(5) As String
        Dim Nfile As Integer
        Dim I As Integer
        Dim GiornoDopo, Giorno As String
        Dim Flag As Integer = 0
        Dim DBScrivania As DAO.Database
        Dim RSScrivania As DAO.Recordset
        Dim StrOrdina As String

        DBScrivania = DAODBEngine_definst.Workspaces(0).OpenDatabase(Environ("SHDATI") & "TabCamDispo.mdb")
        RSScrivania = DBScrivania.OpenRecordset("TabCamDispo", DAO.RecordsetTypeEnum.dbOpenDynaset)

        DBCamere = DAODBEngine_definst.Workspaces(0).OpenDatabase(Environ("SHDATI") & "NumeriCamere.mdb")
        ' Matches the truncated "<tutte>" entry, and selects every room whose type has Tipologia
        ' 'C' in TipiCamere.mdb through an IN-database subquery.
        If Tipo = "<tutte" Then
            RSCamere = DBCamere.OpenRecordset("Select * from NumeriCamere Where NumeroHotel = 1 and TipoCamera in (Select Sigla from TipiCamere in '" & Environ("SHDATI") & "TipiCamere.mdb' Where Tipologia = 'C') Order by NumeroCamera;", DAO.RecordsetTypeEnum.dbOpenDynaset)
        Else
            RSCamere = DBCamere.OpenRecordset("Select * from NumeriCamere Where NumeroHotel = 1 and TipoCamera = '" & Replace(Tipo, "'", "''") & "' Order by NumeroCamera;", DAO.RecordsetTypeEnum.dbOpenDynaset)
        End If
        RSCamere.FindFirst("NumeroHotel = 1")
        Do Until RSCamere.NoMatch
            Label2.Text = RSCamere.Fields("NumeroCamera").Value.ToString
            Giorno = Microsoft.VisualBasic.Left(D1, 10)
            ' GiornoDopo is always the day after Giorno, so each check covers the single night
            ' starting on Giorno.
            GiornoDopo = Format(DateAdd("d", 1, Giorno), "dd/MM/yyyy")
            ' DateDiff counts day boundaries, so D2's time part is ignored and the last night
            ' checked starts the day before D2; if D2 is not after D1, no row is written for the
            ' room.
            Do While DateDiff("d", Giorno, D2) > 0
                Label3.Text = Giorno
                Label2.Refresh()
                Label3.Refresh()
                ' Flag is 1 while a free period is open. For example, if nights 1 and 2 are free
                ' and night 3 is busy, a row opens on day 1 and closes with DataAl = day 3.
                If CtrlDispo3(RSCamere.Fields("NumeroCamera").Value.ToString, Giorno, GiornoDopo, "O", 0) = 0 Then
                    If Flag = 1 Then
                        ' DataAl is the first busy day, which is the checkout day of the free
                        ' period.
                        RSScrivania.Fields("DataAl").Value = Mid(Giorno, 7, 4) & Mid(Giorno, 4, 2) & Mid(Giorno, 1, 2)
                        RSScrivania.Update(DAO.UpdateTypeEnum.dbUpdateRegular)
                        Flag = 0
                    End If
                Else
                    If Flag = 0 Then
                        ' The new record stays pending through later CtrlDispo3 calls until an
                        ' Update closes it.
                        RSScrivania.AddNew()
                        RSScrivania.Fields("NumeroHotel").Value = 1
                        RSScrivania.Fields("NumeroCamera").Value = RSCamere.Fields("NumeroCamera").Value
                        RSScrivania.Fields("TipoCamera").Value = RSCamere.Fields("TipoCamera").Value
                        RSScrivania.Fields("Letti").Value = RSCamere.Fields("PostiLetto").Value
                        RSScrivania.Fields("DataDal").Value = Mid(Giorno, 7, 4) & Mid(Giorno, 4, 2) & Mid(Giorno, 1, 2)
                        Flag = 1
                    End If
                End If
                Giorno = Format(DateAdd("d", 1, Giorno), "dd/MM/yyyy")
                GiornoDopo = Format(DateAdd("d", 1, Giorno), "dd/MM/yyyy")
            Loop
            ' A period still open after the loop is closed with Giorno, which now holds the D2 day.
            If Flag = 1 Then
                RSScrivania.Fields("DataAl").Value = Mid(Giorno, 7, 4) & Mid(Giorno, 4, 2) & Mid(Giorno, 1, 2)
                RSScrivania.Update(DAO.UpdateTypeEnum.dbUpdateRegular)
                Flag = 0
            End If
            RSCamere.FindNext("NumeroHotel = 1")
        Loop
        DBCamere.Close()
        DBScrivania.Close()

        ' The frame rows use segment widths 8, 8, 7, 12 and 12, the same widths as the header
        ' cells in Riga(2), so the columns line up.
        Riga(1) = Chr(218) & CreaStringa(8, Chr(196)) & Chr(194) & CreaStringa(8, Chr(196)) & Chr(194) & CreaStringa(7, Chr(196)) & Chr(194) & CreaStringa(12, Chr(196)) & Chr(194) & CreaStringa(12, Chr(196)) & Chr(191)
        Riga(2) = Chr(179) & " CAMERA " & Chr(179) & "  TIPO  " & Chr(179) & " LETTI " & Chr(179) & " DAL        " & Chr(179) & " AL         " & Chr(179)
        Riga(3) = Chr(195) & CreaStringa(8, Chr(196)) & Chr(197) & CreaStringa(8, Chr(196)) & Chr(197) & CreaStringa(7, Chr(196)) & Chr(197) & CreaStringa(12, Chr(196)) & Chr(197) & CreaStringa(12, Chr(196)) & Chr(180)
        Riga(5) = Chr(179) & "        " & Chr(179) & "        " & Chr(179) & "       " & Chr(179) & "            " & Chr(179) & "            " & Chr(179)
        Riga(4) = Chr(192) & CreaStringa(8, Chr(196)) & Chr(193) & CreaStringa(8, Chr(196)) & Chr(193) & CreaStringa(7, Chr(196)) & Chr(193) & CreaStringa(12, Chr(196)) & Chr(193) & CreaStringa(12, Chr(196)) & Chr(217)

        Nfile = FreeFile()
        ' The output file name is "fd" followed by the PcLocal environment value, relative to the
        ' current directory.
        FileOpen(Nfile, "fd" & Environ("PcLocal"), OpenMode.Output)

        Print(Nfile, "ELENCO CAMERE DISPONIBILI DAL " & Microsoft.VisualBasic.Left(D1, 10) & " AL " & Microsoft.VisualBasic.Left(D2, 10) & vbCrLf)
        Print(Nfile, Riga(1) & vbCrLf)
        Print(Nfile, Riga(2) & vbCrLf)
        Print(Nfile, Riga(3) & vbCrLf)

    'Compone la stringa di Order by
        StrOrdina = "NumeroHotel"
        ' ListBox1 order is sort priority. For example, "Tipo camera" then "Data inizio" gives
        ' "NumeroHotel,TipoCamera,DataDal", and an empty list sorts by NumeroHotel alone.
        For I = 0 To ListBox1.Items.Count - 1
            Select Case ListBox1.Items(I)
                Case "Data inizio"
                    StrOrdina = StrOrdina & ",DataDal"
                Case "Data fine"
                    StrOrdina = StrOrdina & ",DataAl"
                Case "Numero camera"
                    StrOrdina = StrOrdina & ",NumeroCamera"
                Case "Tipo camera"
                    StrOrdina = StrOrdina & ",TipoCamera"
                Case "Posti letto"
                    StrOrdina = StrOrdina & ",Letti"
            End Select
        Next

        DBTabDispo = DAODBEngine_definst.Workspaces(0).OpenDatabase(Environ("SHDATI") & "TabCamDispo.mdb")
        ' DataDal and DataAl are yyyyMMdd text, so sorting on them is chronological.
        RSTabDispo = DBTabDispo.OpenRecordset("Select * from TabCamDispo Order by " & StrOrdina & ";", DAO.RecordsetTypeEnum.dbOpenDynaset)
        RSTabDispo.FindFirst("NumeroHotel = 1")
        Do Until RSTabDispo.NoMatch
            ' The room number is right-aligned in six positions, and each cell is eight characters
            ' wide to fit the header.
            Riga(5) = Chr(179) & " " & Space(6 - Len(RSTabDispo.Fields("NumeroCamera").Value.ToString)) & RSTabDispo.Fields("NumeroCamera").Value.ToString & " " & Chr(179)
            Riga(5) = Riga(5) & " " & RSTabDispo.Fields("TipoCamera").Value.ToString & Space(6 - Len(RSTabDispo.Fields("TipoCamera").Value.ToString)) & " " & Chr(179)
            Riga(5) = Riga(5) & " " & Space(5 - Len(RSTabDispo.Fields("Letti").Value.ToString)) & RSTabDispo.Fields("Letti").Value.ToString & " " & Chr(179)
            S1 = RSTabDispo.Fields("DataDal").Value
            ' This converts the stored yyyyMMdd back to dd/MM/yyyy, 10 characters, for the 12-wide
            ' date column.
            S1 = Mid(S1, 7, 2) & "/" & Mid(S1, 5, 2) & "/" & Mid(S1, 1, 4)
            Riga(5) = Riga(5) & " " & S1 & " " & Chr(179)
            S1 = RSTabDispo.Fields("DataAl").Value
            S1 = Mid(S1, 7, 2) & "/" & Mid(S1, 5, 2) & "/" & Mid(S1, 1, 4)
            Riga(5) = Riga(5) & " " & S1 & " " & Chr(179)
            Print(Nfile, Riga(5) & vbCrLf)
            RSTabDispo.FindNext("NumeroHotel = 1")
        Loop
        DBTabDispo.Close()
        ' The closing frame row is written after the last data row.
        Print(Nfile, Riga(4) & vbCrLf)
        FileClose(Nfile)

        ' The file is complete and closed before this dialog opens.
        SHMenuStampa.ShowDialog()

    End Sub

    ''' <summary>
    ''' Adds the chosen sort key to ListBox1 unless it is already there, so each key appears once
    ''' and the order of picking sets its priority.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim I As Integer
        Dim Flag As Boolean = False

        For I = 0 To ListBox1.Items.Count - 1
            If ListBox1.Items(I) = ComboBox1.Text Then Flag = True
        Next
        If Flag = False Then ListBox1.Items.Add(ComboBox1.Text)
    End Sub

    Private Sub ListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        ' Clicking an entry removes it from the sort keys.
        If ListBox1.SelectedIndex >= 0 Then ListBox1.Items.Remove(ListBox1.Items.Item(ListBox1.SelectedIndex))
    End Sub
End Class
