' Prints, previews, opens or converts a plain-text report file named "fd" followed by the PCLocal
' environment variable. The print and preview buttons load that file into RTB and pass its text
' through Converti1 into STP. PDoc_PrintPage then draws STP page by page and trims it as it goes.
' ConvertiXLS turns the same file into a .csv, and TraduzioniTesto relabels the form's controls
' from the Multilingua database when the form loads. STP, RTB and PPS are the state these handlers
' share, so a print job must load the file before PDoc prints.
Imports System.Runtime.InteropServices
Imports System.IO

Public Class SHMenuStampa
    Friend DAODBEngine_definst As New DAO.DBEngine
    ''' <summary>
    ''' Text still waiting to be printed: each page removes the characters it drew, and it is
    ''' rebuilt from RTB after the last page.
    ''' </summary>
    Private STP As String
    Private ReadOnly PF As New Font("Courier New", 7)
    Private ReadOnly PPS As New Drawing.Printing.PageSettings
    ''' <summary>
    ''' Set before the form is shown; the Load handler copies it into CheckBox1, and CheckBox1
    ''' decides Landscape on every print or preview.
    ''' </summary>
    Public PageO As Boolean
    ''' <summary>
    ''' Chooses the column from Testo2 to Testo6; "I" and any unlisted code leave control texts
    ''' unchanged.
    ''' </summary>
    Public SHLingua As String = ""
    ''' <summary>
    ''' Only the direct children of Nome are visited, so controls inside containers are not
    ''' relabelled.
    ''' </summary>
    Public Sub TraduzioniTesto(ByRef Nome As Form)
        Dim Multilingua As DAO.Database = DAODBEngine_definst.OpenDatabase(Environ("SHDATI") & "Multilingua.mdb")
        Dim Rs As DAO.Recordset = Multilingua.OpenRecordset("Multilingua", DAO.RecordsetTypeEnum.dbOpenDynaset)
        Dim C As Control
        For Each C In Nome.Controls
            ' Quotes are doubled so a text such as "Dell'hotel" does not end the FindFirst
            ' criteria string early.
            Rs.FindFirst("Testo1 = '" & Replace(C.Text, "'", "''") & "'")
            If Not Rs.NoMatch Then
                Select Case SHLingua
                    Case "I"
                    Case "UK"
                        C.Text = Rs!Testo2
                    Case "D"
                        C.Text = Rs!Testo3
                    Case "F"
                        C.Text = Rs!Testo4
                    Case "E"
                        C.Text = Rs!Testo5
                    Case "HR"
                        C.Text = Rs!Testo6
                End Select
            Else
                ' Unmatched texts are added as a new row with a trailing space on Testo1 and blank
                ' placeholders in the other language columns.
                Rs.AddNew()
                Rs!NumeroHotel = 1
                Rs!Testo1 = C.Text + " "
                Rs!Testo2 = " "
                Rs!Testo3 = " "
                Rs!Testo4 = " "
                Rs!Testo5 = " "
                Rs!Testo6 = " "
                Rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
            End If
        Next C
        Multilingua.Close()
    End Sub
    ''' <summary>
    ''' The first pass deletes every "ç" and restarts from position 1 after each deletion, so "aça"
    ''' becomes "aa". The second pass replaces single characters by code and never changes the
    ''' length.
    ''' </summary>
    Public Function Converti1(Frase As String) As String
        Dim i As Integer
        i = 1
        While Not i > Len(Frase)
            If Mid(Frase, i, 1) = "ç" Then
                Frase = Strings.Left(Frase, i - 1) & Strings.Right(Frase, Len(Frase) - i)
                i = 1
            Else
                i = i + 1
            End If
        End While
        Dim j As Integer
        For i = 1 To Len(Frase)
            j = Asc(Mid(Frase, i, 1))
            ' UCase of "´" is still "´", so this branch turns that character into an apostrophe.
            If j = Asc(UCase("´")) Then
                Mid(Frase, i, 1) = "'"
            ElseIf j = Asc(UCase("à")) Then
                Mid(Frase, i, 1) = "à"
            ElseIf j = Asc(UCase("è")) Then
                Mid(Frase, i, 1) = "è"
            ElseIf j = Asc(UCase("é")) Then
                Mid(Frase, i, 1) = "é"
            ElseIf j = Asc(UCase("ì")) Then
                Mid(Frase, i, 1) = "ì"
            ElseIf j = Asc(UCase("ù")) Then
                Mid(Frase, i, 1) = "ù"
            ElseIf j = Asc(UCase("ò")) Then
                Mid(Frase, i, 1) = "ò"
            ElseIf j = 218 _
            Or j = 196 _
            Or j = 194 _
            Or j = 191 _
            Or j = 193 _
            Or j = 192 _
            Or j = 217 _
            Or j = 197 _
            Or j = 203 _
            Or j = 201 _
            Or j = 187 _
            Or j = 202 _
            Or j = 200 _
            Or j = 188 _
            Or j = 206 Then
                ' Codes in the first list become "-" and codes in the second list become "|";
                ' every other character is kept as it is.
                Mid(Frase, i, 1) = "-"
            ElseIf j = 179 _
            Or j = 195 _
            Or j = 180 _
            Or j = 204 _
            Or j = 186 _
            Or j = 183 Then
                Mid(Frase, i, 1) = "|"
            End If
        Next
        Return Frase
    End Function
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Me.Close()
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' FileMode.Open throws if the report file is missing; reloading it here gives STP a fresh
        ' start for each job.
        Dim TestoFis As New FileStream("fd" & Environ("PCLocal"), FileMode.Open)
        RTB.LoadFile(TestoFis, RichTextBoxStreamType.PlainText)
        TestoFis.Close()
        STP = Converti1(RTB.Text)
        PPS.Landscape = CheckBox1.Checked
        PDoc.DefaultPageSettings = PPS
        PDlg.Document = PDoc
        ' PDoc prints only on OK; the page settings were already applied from CheckBox1.
        If PDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            PDoc.Print()
        End If
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        PPS.Landscape = CheckBox1.Checked
        PDoc.DefaultPageSettings = PPS

        ' Same loading as Button1, but the text goes to a preview window sized to the primary
        ' screen.
        Dim TestoFis As New FileStream("fd" & Environ("PCLocal"), FileMode.Open)
        RTB.LoadFile(TestoFis, RichTextBoxStreamType.PlainText)
        TestoFis.Close()
        STP = Converti1(RTB.Text)

        PPD.Width = Screen.PrimaryScreen.Bounds.Width
        PPD.Height = Screen.PrimaryScreen.Bounds.Height
        PPD.Document = PDoc
        PPD.ShowDialog()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        FileCopy("fd" & Environ("PCLocal"), "DOC\fd" & Environ("PCLocal") & ".doc")
        ' "PClocal" differs from "PCLocal" only in case, and Windows environment variable names
        ' ignore case.
        Process.Start("DOC\fd" & Environ("PClocal") & ".doc")
    End Sub
    ''' <summary>
    ''' Writes the file as lines of fields: the listed codes, "|" and "+" become the separator,
    ''' which comes from the first line of SeparatoreXLS.txt or is "," by default. Chr(180) becomes
    ''' the separator only as a line's last character, and Chr(196) becomes a space.
    ''' </summary>
    Public Sub ConvertiXLS(Testo As String)
        Dim Riga, Separatore, RigaCSV As String
        Dim FCSV, I, F, Pos As Integer
        If Dir("IMPOSTAZIONI\SeparatoreXLS.txt") > "" Then
            F = FreeFile()
            FileOpen(F, "IMPOSTAZIONI\SeparatoreXLS.txt", OpenMode.Input)
            Separatore = LineInput(F)
            FileClose(F)
        Else
            Separatore = ","
        End If
        F = FreeFile()
        FileOpen(F, Testo, OpenMode.Input)
        FCSV = FreeFile()
        FileOpen(FCSV, "fd" & Environ("PCLocal") & ".csv", OpenMode.Output)
        While Not EOF(F)
            Riga = LineInput(F)
            RigaCSV = ""
            For I = 1 To Len(Riga)
                Select Case Mid(Riga, I, 1)
                    Case Chr(217), Chr(197), Chr(194), Chr(195), Chr(192), Chr(193), Chr(179), Chr(191), Chr(218), "|", "+"
                        RigaCSV = RigaCSV & Separatore
                    Case Chr(180)
                        If I = Len(Riga) Then
                            RigaCSV = RigaCSV & Separatore
                        Else
                            RigaCSV = RigaCSV & " "
                        End If
                    Case Chr(196)
                        RigaCSV = RigaCSV & " "
                    Case ","
                        ' A comma between a digit and two more digits is read as a decimal mark.
                        ' For example, " 1.234,50" drops the "." as a thousands mark, giving "
                        ' 1234". Then the last space becomes "€", giving "€1234.50".
                        If I > 1 AndAlso Mid(Riga, I - 1, 1) >= "0" AndAlso Mid(Riga, I - 1, 1) <= "9" AndAlso (Mid(Riga, I + 1, 1) >= "0" And Mid(Riga, I + 1, 1) <= "9") AndAlso (Mid(Riga, I + 2, 1) >= "0" And Mid(Riga, I + 2, 1) <= "9") Then
                            Pos = Len(RigaCSV)
                            While Pos > 0 AndAlso Mid(RigaCSV, Pos, 1) <> " "
                                Pos = Pos - 1
                            End While
                            ' The Mid statement replaces only one character, so only "€" is
                            ' written here, and nothing when no space was written before.
                            If Pos > 0 Then Mid(RigaCSV, Pos, 1) = "€ "
                            RigaCSV = RigaCSV & "."
                        Else
                            RigaCSV = RigaCSV & " "
                        End If
                    Case "."
                        If I > 1 AndAlso Mid(Riga, I - 1, 1) >= "0" AndAlso Mid(Riga, I - 1, 1) <= "9" AndAlso (Mid(Riga, I + 1, 1) >= "0" And Mid(Riga, I + 1, 1) <= "9") AndAlso (Mid(Riga, I + 2, 1) >= "0" And Mid(Riga, I + 2, 1) <= "9") Then
                            RigaCSV = RigaCSV & ""
                        Else
                            RigaCSV = RigaCSV & "."
                        End If
                    Case "-"
                        ' A minus is kept only before a digit; past the end of the line, Mid
                        ' returns "", which fails the test.
                        If Mid(Riga, I + 1, 1) >= "0" And Mid(Riga, I + 1, 1) <= "9" Then
                            RigaCSV = RigaCSV & Mid(Riga, I, 1)
                        Else
                            RigaCSV = RigaCSV & " "
                        End If
                    Case Else
                        RigaCSV = RigaCSV & Mid(Riga, I, 1)
                End Select
            Next
            ' Print with vbCrLf ends every CSV line, including the last one.
            Print(FCSV, RigaCSV & vbCrLf)
        End While
        FileClose(F)
        FileClose(FCSV)
    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ConvertiXLS("fd" & Environ("PCLocal"))
        Process.Start("fd" & Environ("PClocal") & ".csv")
    End Sub
    ''' <summary>
    ''' Places the form 100 pixels in from the right and bottom edges of the primary screen, then
    ''' translates its labels.
    ''' </summary>
    Private Sub SHMenuStampa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        RTB.Text = ""
        Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) - 100
        Top = (Screen.PrimaryScreen.Bounds.Height - Me.Height) - 100
        TraduzioniTesto(Me)
        If PageO Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub
    Private Sub PDoc_PrintPage(sender As Object, e As Drawing.Printing.PrintPageEventArgs) Handles PDoc.PrintPage
        Dim spFormat As New Drawing.StringFormat
        Dim rect As New Drawing.RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
        ' Measures against a box one font line shorter than rect, so the text counted as fitting
        ' is drawn inside rect.
        Dim sz As New Drawing.SizeF(e.MarginBounds.Width, e.MarginBounds.Height - PF.GetHeight(e.Graphics))
        spFormat.Trimming = Drawing.StringTrimming.Word

        Dim chars As Integer
        Dim lines As Integer
        e.Graphics.MeasureString(STP, PF, sz, spFormat, chars, lines)
        ' "chars" is how many characters of STP fit on this page when breaking at words. An empty
        ' STP gives 0, and the page ends with no more pages.
        Dim toprint As String = STP.Substring(0, chars)

        e.Graphics.DrawString(toprint, PF, Brushes.Black, rect, spFormat)
        If chars < STP.Length Then
            STP = STP.Substring(chars)
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            ' Rebuilding STP from RTB lets a second run, such as printing after a preview, start
            ' again from the first character.
            STP = Converti1(RTB.Text)
        End If
    End Sub
End Class
