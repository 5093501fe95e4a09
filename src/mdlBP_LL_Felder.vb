Imports combit.ListLabel19

''' <summary>
''' Brings the fields of the current büro+ record into the formulas as variables "PRÄFIX.FELD"
''' (a dot in a field name becomes "__"), evaluates a target field's formula and writes the value
''' back into a büro+ record.
''' </summary>
Public Module mdlBP_LL_Felder

    Public Structure LL_FXWertStruct
        Public Fehler_erhalten As Boolean
        Public FeldTyp As String
        Public FXFormel As String
        Public FXWert As Object
        Public Meldung As String
        Public Zieltabelle As String
        Public Zieldataset As Object
        Public Feldname As String
        Public Zielobjekt As Object
    End Structure

    ''' <summary>Field descriptions of the defined variables, for the formula editor's help text.</summary>
    Private ReadOnly LL_Feldbeschreibungen As New Hashtable(StringComparer.OrdinalIgnoreCase)

    ''' <summary>The büro+ table behind a name used by the callers (ADRESSEN_RE_ANSCHRIFT_ASP is a contact, LAGER01 a stock row, ...).</summary>
    Private Function BPTabelle(ByVal Tabellenname As String) As Object
        Dim t As String = Tabellenname.ToUpper
        If t.StartsWith("FREIETABELLE") Then Return BPFreieTabelle(CInt(Val(Right(t, 3))))
        If t.StartsWith("MANDANT_ARTAP") Then Return BPMandant_ArtAP
        If t.StartsWith("LAGER") Then Return BPLAGER
        If t.StartsWith("ANSPRECHPARTNER") OrElse t.EndsWith("_ASP") Then Return BPAnsprechpartner
        If t.Contains("ANSCHRIFT") Then Return BPAnschriften
        Select Case t
            Case "ADRESSEN" : Return BPAdressen
            Case "ADRESSEN_UMS" : Return BPAdressen_Ums
            Case "ARTIKEL" : Return BPArtikel
            Case "WARENGRUPPEN" : Return BPWarengruppen
            Case "ARTIKELLIEFERANTEN" : Return BPARTIKELLIEFERANTEN
            Case "MANDANT_EINH" : Return BPMandant_Einh
            Case "MANDANT_UST" : Return BPMandant_Ust
            Case "ARTIKELZUSAETZE" : Return BPArtikelZusaetze
            Case "ARTIKELKATEGORIEN" : Return BPArtikelkategorien
            Case "DOKUMENTE" : Return BPDokumente
            Case "VORGANGARCHIV" : Return BPVorgangArchiv
        End Select
        Throw New ArgumentException("Unbekannte büro+ Tabelle für die Feldzuweisung: " & Tabellenname)
    End Function

    ''' <summary>
    ''' Defines every field of the positioned record of Tabellenname as variable Präfix.Feld. With
    ''' Dummydaten (no record found) the variables get the empty value of their type. The list of
    ''' used identifiers and the speed switch only narrowed the work of the original and are not needed.
    ''' </summary>
    Public Sub LL_GetVariables_From_BP(ByVal Tabellenname As String, ByVal Präfix As String, ByVal Leeren As Boolean, ByVal UsedIdentifiers As HashSet(Of String), ByVal Dummydaten As Boolean, ByVal Geschwindigkeit As Boolean)
        If Leeren Then LL.Variables.Clear()
        Dim Tabelle As Object = BPTabelle(Tabellenname)
        For Each Feld As Object In Tabelle.Fields
            Dim Typ As String = Feld.FieldInfo.FieldType.ToString.ToUpper
            Dim LLTyp As LlFieldType = LlFieldType.Text
            Select Case Typ
                Case "TABLE", "BLOBTABLE", "BILD", "ARRAY", "STRINGLIST" : Continue For
                Case "BOOLEAN" : LLTyp = LlFieldType.Boolean
                Case "DATE", "DATETIME", "TIME" : LLTyp = LlFieldType.Date
                Case "DOUBLE", "FLOAT", "SINGLE", "CURRENCY", "INTEGER", "BYTE", "SMALLINT", "WORD", "LARGEINT", "AUTOINC" : LLTyp = LlFieldType.Numeric
            End Select
            Dim Name As String = Präfix & "." & Replace(CStr(Feld.Name), ".", "__")
            Dim Wert As Object = Nothing
            If Not Dummydaten Then
                Try
                    Wert = If(LLTyp = LlFieldType.Text, Feld.Text, Feld.Value)
                Catch ex As Exception
                    Wert = Nothing
                End Try
            End If
            LL.Variables.Add(Name, Wert, LLTyp)
            Try
                LL_Feldbeschreibungen(Name) = CStr(Feld.FieldInfo.Info)
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Evaluates FXFormel and converts the result to FeldTyp. A formula that fails gets the empty
    ''' value of its type when it works with NULLSAFE, otherwise Fehler_erhalten and Meldung are set.
    ''' </summary>
    Public Function LL_GetFXValue(ByVal FX As LL_FXWertStruct) As LL_FXWertStruct
        Dim Wert As Object = Nothing
        Try
            Wert = LL.EvaluateExpression(StringNOTDBNull(FX.FXFormel, ""), True)
        Catch ex As Exception
            FX.Meldung = "Die Feldzuweisung für " & FX.Feldname & " (" & FX.Zieltabelle & ", " & FX.FeldTyp & ") konnte nicht ausgewertet werden: " & FX.FXFormel & vbNewLine & ex.Message
            If StringNOTDBNull(FX.FXFormel, "").ToUpper.Contains("NULLSAFE") Then
                Protokoll.WriteEntryProcedure(FX.Meldung, 999)
            Else
                FX.Fehler_erhalten = True
                Protokoll.WriteErrorEntry(FX.Meldung)
                Return FX
            End If
        End Try
        Select Case StringNOTDBNull(FX.FeldTyp, "").ToUpper
            Case "BOOLEAN" : FX.FXWert = BooleanNotDBnull(Wert, False)
            Case "INTEGER" : FX.FXWert = IntegerNotDBNull(Wert, 0)
            Case "DOUBLE" : FX.FXWert = DoubleNOTDBNull(Wert, 0)
            Case "DATE", "DATETIME" : FX.FXWert = If(StringNOTDBNull(Wert, "") = "", Nothing, CObj(DateNOTDBNull(Wert, #1/1/1900#)))
            Case Else : FX.FXWert = Replacestr(StringNOTDBNull(Wert, ""), "¶", vbNewLine)
        End Select
        Return FX
    End Function

    ''' <summary>Writes FXWert into the field Feldname of Zieldataset (an empty date is not written).</summary>
    Public Sub Post2BP(ByVal FX As LL_FXWertStruct)
        If FX.Zieldataset Is Nothing OrElse FX.Fehler_erhalten Then Exit Sub
        Try
            Dim Feld As Object = FX.Zieldataset.Fields.Item(FX.Feldname)
            Select Case StringNOTDBNull(FX.FeldTyp, "").ToUpper
                Case "BOOLEAN", "INTEGER", "DOUBLE" : Feld.Value = FX.FXWert
                Case "DATE", "DATETIME" : If FX.FXWert IsNot Nothing Then Feld.Value = FX.FXWert
                Case Else : Feld.Text = StringNOTDBNull(FX.FXWert, "")
            End Select
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Post2BP: Das Feld " & FX.Zieltabelle & "." & FX.Feldname & " kann nicht geschrieben werden (" & StringNOTDBNull(FX.FXWert, "") & "): " & ex.Message)
        End Try
    End Sub

    Public Sub LL_VariableHelpText_BP(ByVal sender As Object, ByVal e As VariableHelpTextEventArgs)
        e.HelpText = e.Variable & If(LL_Feldbeschreibungen.ContainsKey(e.Variable), ": " & CStr(LL_Feldbeschreibungen(e.Variable)), "")
    End Sub
End Module
