Public Class clsGravGravimeter
    Public soll As Integer
    Public ist As Integer
    Public faktor As Double
End Class

Public Class clsGravHTdatei
    Public dateiname As String
    Public colGravHT As Collection
    Public Sub New()
        colGravHT = New Collection
    End Sub
    ''' <summary>
    ''' Einlesen der Datei GravMesselemente.Dat
    ''' </summary>
    ''' <remarks>
    ''' *Typ 1=0:Object         2=0:DetailNr   3=0:Date         4=-:bis    5=95.01.18    6=ST  7=22.0 8=gL
    ''' *Typ 2=1:Object RelHSt  2=0:DetailNr   3=0:Date         4=-:bis    5=95.01.18    6=ST  7=22.0 8=gL 9=110.13 10=124.66
    ''' *Typ 3=2:Object RelHSt  S=Datum        N=Nummer         4=M:Masseinheiten      5=gL  6=0.1           7=gLhh 8=gLhh    9=gL
    ''' *Typ 4=3:Object SingleP 2=0:DetailNr   3=0:Date         4=M:Masseinheiten 5=0.05 6=gL  7=mgL           8=gLhh
    ''' *Typ 5=4:Object SingleP 2=0:DetailNr   3=0:Date         4=M:Masseinheiten 5=0.1  6=gL  7=04.15         8=gLhh 9=05.00
    ''' *Typ 6=5:Object PhaseNr 2=0:DetailNr(Phase)             3=Datum           4=bis     5=M   6=gL           7=gLhh
    ''' </remarks>
    Public Sub Read(ByVal datei As String, ByVal modus As Integer, ByRef fehler As Collection)
        Dim delimiter() As Char = {" "c}
        Dim zeile As String
        Dim text As String = ""
        Dim teilstring() As String
        Dim z As Integer
        Dim bloecke As New ArrayList

        If Not System.IO.File.Exists(datei) Then
            fehler.Add("Datei '" & datei & "' nicht gefunden", , , )
            Exit Sub
        End If

        z = 0
        Using objReader As System.IO.StreamReader = System.IO.File.OpenText(datei)
            Do
                zeile = objReader.ReadLine
                ' In VB, Nothing equals "", so at end of file this Continue reaches Loop Until,
                ' which ends the loop.
                If zeile = "" Then Continue Do
                If zeile Is Nothing Then Exit Do
                z += 1
                If zeile.Substring(0, 1) = ";" Then Continue Do
                If zeile.Length <= 2 Then Continue Do
                ' A colon in the third column marks a continuation joined to the current block;
                ' any other line starts a new block.
                If zeile.Substring(2, 1).ToUpper() = ":" Then                'Textzeile
                    text = text & " " & zeile
                Else
                    bloecke.Add(text)
                    text = zeile
                End If
            Loop Until zeile Is Nothing
            bloecke.Add(text)                  'letzter Eintrag
        End Using


        ' Index 0 holds only text before the first block line, usually empty, so it is skipped.
        For i As Integer = 1 To bloecke.Count - 1
            Dim htBlock As New clsGravHT
            htBlock.ht = New ArrayList

            teilstring = bloecke(i).Split(delimiter, StringSplitOptions.RemoveEmptyEntries)
            ' Key is type+number+start, e.g. "1", "5", "01.01.2000" gives "1501.01.2000"; a
            ' repeated key makes Add throw.
            colGravHT.Add(htBlock, teilstring(0) + teilstring(1) + teilstring(2))

            htBlock.typ = teilstring(0)
            htBlock.nummer = teilstring(1)
            htBlock.von = teilstring(2)
            htBlock.bis = teilstring(3)
            For j As Integer = 4 To teilstring.Count - 1
                ' HT: takes the next three tokens, soll ist faktor, as one row; a later K:/H:, MF:
                ' or MG: overrides an earlier one.
                If teilstring(j).ToUpper = "HT:" Then htBlock.ht.Add(teilstring(j + 1) & " " & teilstring(j + 2) & " " & teilstring(j + 3))
                If teilstring(j).ToUpper = "K:" Or teilstring(j).ToUpper = "H:" Then
                    htBlock.dh = teilstring(j + 1)
                End If
                If teilstring(j).ToUpper = "MF:" Then
                    htBlock.mf = teilstring(j + 1)
                End If
                If teilstring(j).ToUpper = "MG:" Then
                    htBlock.mg = teilstring(j + 1)
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Block (Hoehe, Tiefe, schwere Platte)
    ''' </summary>
    ''' <param name="objSearch"> Typhaken, Nummer und Datum</param>
    ''' <returns>
    ''' 0 = gefunden
    ''' 1 = nicht gefunden
    ''' </returns>
    Function GetBlock(ByRef objSearch As clsGravHT) As Integer
        ' On a match objSearch becomes the stored block; the first block in file order whose
        ' period includes datum, both ends inclusive, wins.
        Dim datum As Date = CDate(objSearch.datum)
        For Each eintrag As clsGravHT In colGravHT
            If objSearch.typ = eintrag.typ AndAlso objSearch.nummer = eintrag.nummer Then
                Dim gueltigVon As Date = CDate(eintrag.von)
                Dim gueltigBis As Date = CDate(eintrag.bis)
                If gueltigVon <= datum And gueltigBis >= datum Then
                    objSearch = eintrag
                    Return 0
                End If
            End If
        Next
        Return 1
    End Function

    ''' <summary>
    ''' Standardablesung nach soll
    ''' </summary>
    ''' <returns>
    ''' 0 = gefunden
    ''' 1 = nicht gefunden
    ''' </returns>
    Function GetEintrag(ByVal objSearch As clsGravHT, ByVal wert As Double, ByRef sollHt As Double, ByRef istHT As Double, ByRef faktorHT As Double) As Integer
        ' Rows are taken as ascending soll. Returns 0 at the first row above wert, outputs holding
        ' the row before: rows 100, 200, 300 with wert 250 give soll 200. Past the last row it
        ' returns 1 with that row.
        For i As Integer = 0 To objSearch.ht.Count - 1
            Dim sp() As String = objSearch.ht(i).split(" ", StringSplitOptions.RemoveEmptyEntries)
            If wert < sp(0) Then Return 0
            sollHt = Val(sp(0))
            istHT = Val(sp(1))
            faktorHT = Val(sp(2))
        Next
        Return 1
    End Function

End Class
