' Walks the user through one setup step and rewrites rows of the Feldzuweisungen table, which map
' selection fields of ARTIKEL, ARTIKELKATEGORIEN and VORGANG to target fields in tables such as
' s_articles, s_articles_details and s_categories. On Shown, the global Assistentformular string
' picks one step method. That method sets the headline, the option texts and the hint, and fills
' ComboSelFeld through ComboFuellen with fields of a matching type. The radio button handlers
' store the chosen option as a digit in txtRadOption. They enable the save button only for options
' 2 to 4. CmdWeiterSave_Click reads Assistentformular again, together with txtRadOption,
' ComboSelFeld and nudAnzahl, and issues UPDATE statements before closing with DialogResult.OK.
Imports combit.ListLabel19

Public Class FrmAssistent
    ''' <summary>
    ''' Step count shown after the slash in each Artikel headline, e.g. 'Schritt 3/7'. The number
    ''' before the slash is a literal in each step method. Set in FrmAssistent_Shown before any step
    ''' method runs, so a step called earlier would show 0.
    ''' </summary>
    Private Artikel_Maxschritte As Integer
    Private Vorgang_Maxschritte As Integer
    Private Artikelkategorie_Maxschritte As Integer

    Private Sub FrmAssistent_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' When IsIde returns False the option textbox is shrunk to zero size so it cannot be seen.
        ' It still carries the chosen option digit that CmdWeiterSave_Click reads.
        If IsIde() = False Then
            txtRadOption.Size = New Size(0, 0)
        End If

        Dim Kontext As String

        ' All optional controls are made visible and usable again, and each step hides or disables
        ' the ones it does not use.
        lblComboSelFeld.Visible = True
        ComboSelFeld.Visible = True
        nudAnzahl.Visible = True
        lblAnzahl.Visible = True
        radButton2.Enabled = True
        radButton3.Enabled = True

        ' Vorgang has two steps, and Artikelkategorie uses 1 for both of its steps, so both
        ' category headlines read 'Schritt 1/1'.
        Artikel_Maxschritte = 7
        Vorgang_Maxschritte = 2
        Artikelkategorie_Maxschritte = 1

        ' A value that matches no Case runs no step method, so the controls keep the state set
        ' just above.
        Kontext = Assistentformular

        Select Case Kontext
            Case "ARTIKEL_1"
                Artikel_1()
            Case "ARTIKEL_2"
                Artikel_2()
            Case "ARTIKEL_3"
                Artikel_3()
            Case "ARTIKEL_4"
                Artikel_4()
            Case "ARTIKEL_5"
                Artikel_5()
            Case "ARTIKEL_6"
                Artikel_6()
            Case "ARTIKEL_7"
                Artikel_7()
            Case "ARTIKEL_8"
                Artikel_8()
            Case "ARTIKEL_9"
                Artikel_9()
            Case "VORGANG_1"
                Vorgang_1()
            Case "VORGANG_2"
                Vorgang_2()
            Case "ARTIKELKATEGORIE_1"
                Artikelkategorie_1()
            Case "ARTIKELKATEGORIE_2"
                Artikelkategorie_2()
        End Select

        ' Preselects option 1 after the step method has run. This disables ComboSelFeld and
        ' cmdWeiterSave again even where the step enabled them, so the user must pick another
        ' option before anything can be saved. Calling it before the Select would let the step
        ' re-enable the combo.
        RadButton1_Click(Me, e)

        Me.TopMost = True
        Me.BringToFront()
        StartPosition = FormStartPosition.CenterParent

    End Sub


    ''' <summary>
    ''' Offers three options: 1 leaves the length, width and height mappings alone, 2 clears them,
    ''' and 3 maps them from one text field. When ComboFuellen finds no text field, option 3 and the
    ''' combo are disabled while option 2 stays usable.
    ''' </summary>
    Public Sub Artikel_1()

        lblHeadline.Text = "Schritt 1/" & Artikel_Maxschritte.ToString & " - Gibt es das Selektionsfeld: Länge / Breite / Höhe ?"
        radButton1.Visible = True
        radButton1.Text = "Es gibt kein Feld, das Länge / Breite / Höhe enthält bzw. die Werte kommen aus anderen Feldern"
        radButton2.Visible = True
        radButton2.Text = "Die Daten Länge, Breite, Höhe werden im Shop nicht benötigt."
        radButton3.Visible = True
        radButton3.Text = "Die Daten stehen mit / Zeichen getrennt in nachfolgendem Selektionsfeld:"
        radButton4.Visible = False
        lblHinweis.Text = "Gesucht wird das Selektionsfeld, in dem die Länge / Breite / Höhe eines Artikels stehen. Wenn Sie ein einzelnes Selektionsfeld haben, dass diese 3 Werte enthält und die Werte mit einem / Zeichen voneinander getrennt sind, dann kann das hier zugewiesen werden."

        ' With three options visible, the label takes the slot of the hidden radButton4 and the
        ' combo sits 20 pixels below it.
        lblComboSelFeld.Top = radButton4.Top
        ComboSelFeld.Top = lblComboSelFeld.Top + 20

        nudAnzahl.Visible = False
        lblAnzahl.Visible = False

        lblComboSelFeld.Text = "In welchem Selektionsfeld steht 'Länge / Breite / Höhe'"
        ' ComboFuellen fills the combo with ARTIKEL fields whose type reads String or WideString
        ' and returns how many it added, so 0 means there is nothing to map.
        If ComboFuellen(BPTabellenname_Auswahl.ARTIKEL, LlFieldType.Text) = 0 Then
            radButton2.Enabled = True
            radButton3.Enabled = False
            ComboSelFeld.Enabled = False
        Else
            radButton2.Enabled = True
            radButton3.Enabled = True
            ComboSelFeld.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Two options: 1 keeps the payment-method mapping, and 2 lets CmdWeiterSave_Click map the
    ''' chosen VORGANG text field to a formula built from the payment means. Without VORGANG text
    ''' fields option 2 is disabled, leaving only option 1, which cannot be saved.
    ''' </summary>
    Public Sub Vorgang_1()
        lblHeadline.Text = "Schritt 1/" & Vorgang_Maxschritte.ToString & " - Gibt es ein Selektionsfeld für die Zahlart?"
        radButton1.Visible = True
        radButton1.Text = "Es gibt kein Selektionsfeld für die Zahlart, bzw. die Zahlart wird in einem anderen Feld hinterlegt."
        radButton2.Visible = True
        radButton2.Text = "Das Selektionsfeld ist dieses hier:"
        radButton3.Visible = False
        radButton4.Visible = False
        lblHinweis.Text = "Gesucht wird das Selektionsfeld, in dem die Zahlart der Bestellung im Klartext hinterlegt wird."

        ' With only two options the label moves into the slot of the hidden radButton3.
        lblComboSelFeld.Top = radButton3.Top
        ComboSelFeld.Top = lblComboSelFeld.Top + 20

        nudAnzahl.Visible = False
        lblAnzahl.Visible = False

        lblComboSelFeld.Text = "In welchem Selektionsfeld steht die Zahlart"
        If ComboFuellen(BPTabellenname_Auswahl.VORGANG, LlFieldType.Text) = 0 Then
            radButton2.Enabled = False
            ComboSelFeld.Enabled = False
        Else
            radButton2.Enabled = True
            ComboSelFeld.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Same layout as Vorgang_1. Option 2 maps the chosen VORGANG text field to the transaction ID
    ''' of the order.
    ''' </summary>
    Public Sub Vorgang_2()
        lblHeadline.Text = "Schritt 2/" & Vorgang_Maxschritte.ToString & " - Gibt es ein Selektionsfeld für die Bezahl-Transkaktions-ID?"
        radButton1.Visible = True
        radButton1.Text = "Es gibt kein Selektionsfeld für die Transkaktions-ID, bzw. die Transaktions-ID wird in einem anderen Feld hinterlegt."
        radButton2.Visible = True
        radButton2.Text = "Das Selektionsfeld ist dieses hier:"
        radButton3.Visible = False
        radButton4.Visible = False
        lblHinweis.Text = "Gesucht wird das Selektionsfeld, in dem die Transkations-ID der Bezahlung aus der Bestellung eingetragen wird."

        lblComboSelFeld.Top = radButton3.Top
        ComboSelFeld.Top = lblComboSelFeld.Top + 20

        nudAnzahl.Visible = False
        lblAnzahl.Visible = False

        lblComboSelFeld.Text = "In welchem Selektionsfeld steht die Transkations-ID"
        If ComboFuellen(BPTabellenname_Auswahl.VORGANG, LlFieldType.Text) = 0 Then
            radButton2.Enabled = False
            ComboSelFeld.Enabled = False
        Else
            radButton2.Enabled = True
            ComboSelFeld.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Option 2 maps a text field of ARTIKELKATEGORIEN to the category template.
    ''' CmdWeiterSave_Click converts its values Liste, Zweispaltig, Dreispaltig and Vierspaltig.
    ''' </summary>
    Public Sub Artikelkategorie_1()
        lblHeadline.Text = "Schritt 1/" & Artikelkategorie_Maxschritte.ToString & " - in welchem Selektionsfeld steht die Listendarstellung ?"
        radButton1.Visible = True
        radButton1.Text = "Es gibt kein Feld in dem die Listendarstellung steht - der Wert wird nicht verändert"
        radButton2.Visible = True
        radButton2.Text = "Die Daten stehen in nachfolgendem Selektionsfeld:"
        radButton3.Visible = False
        radButton4.Visible = False
        lblHinweis.Text = "Gesucht wird das Selektionsfeld, in dem die Listendarstellung steht, also ob die Artikel in der Kategorie einspaltig, zweispaltig, dreispaltig oder vierspaltig übertragen werden sollen"

        ' Label and combo take the slots of radButton3 and radButton4 directly, unlike the steps
        ' that place the combo 20 pixels below the label.
        lblComboSelFeld.Top = radButton3.Top
        ComboSelFeld.Top = radButton4.Top

        nudAnzahl.Visible = False
        lblAnzahl.Visible = False

        lblComboSelFeld.Text = "In welchem Selektionsfeld steht die Listendarstellung"
        If ComboFuellen(BPTabellenname_Auswahl.ARTIKELKATEGORIEN, LlFieldType.Text) = 0 Then
            radButton2.Enabled = False
            ComboSelFeld.Enabled = False
        Else
            radButton2.Enabled = True
            ComboSelFeld.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the product_box_layout mapping. The save step compares the field in upper
    ''' case against VERERBT, DETAILLIERT, WICHTIGE, BILD and LISTE.
    ''' </summary>
    Public Sub Artikelkategorie_2()
        lblHeadline.Text = "Schritt 1/" & Artikelkategorie_Maxschritte.ToString & " - in welchem Selektionsfeld steht das Produktlayout ?"
        radButton1.Visible = True
        radButton1.Text = "Es gibt kein Feld in dem das Produktlayout steht - der Wert wird nicht verändert"
        radButton2.Visible = True
        radButton2.Text = "Die Daten stehen in nachfolgendem Selektionsfeld:"
        radButton3.Visible = False
        radButton4.Visible = False
        lblHinweis.Text = "Gesucht wird das Selektionsfeld, in dem das Produktlayout steht, also wie die Artikel innerhalb der Kategorie dargestellt werden"

        lblComboSelFeld.Top = radButton3.Top
        ComboSelFeld.Top = radButton4.Top

        nudAnzahl.Visible = False
        lblAnzahl.Visible = False

        lblComboSelFeld.Text = "In welchem Selektionsfeld steht das Produktlayout"
        If ComboFuellen(BPTabellenname_Auswahl.ARTIKELKATEGORIEN, LlFieldType.Text) = 0 Then
            radButton2.Enabled = False
            ComboSelFeld.Enabled = False
        Else
            radButton2.Enabled = True
            ComboSelFeld.Enabled = True

        End If
    End Sub


    ''' <summary>
    ''' Option 2 maps the first two slash-separated parts of a text field to purchaseunit and
    ''' referenceunit. The save step does not map the third part; it tells the user to resolve
    ''' unitID by hand instead.
    ''' </summary>
    Public Sub Artikel_2()

        lblHeadline.Text = "Schritt 2/" & Artikel_Maxschritte.ToString & " - Gibt es das Selektionsfeld: Inh / Grund / Refeinheit ?"
        radButton1.Visible = True
        radButton1.Text = "Es gibt kein Feld, das Inhalt / Grundeinheit / Referenzeinheit enthält bzw. die Werte kommen aus anderen Feldern"
        radButton2.Visible = True
        radButton2.Text = "Die Daten stehen mit / Zeichen getrennt in nachfolgendem Selektionsfeld:"
        radButton3.Visible = False
        radButton4.Visible = False
        lblHinweis.Text = "Gesucht wird das Selektionsfeld, in dem Inhalt / Grundeinheit / Referenzeinheit eines Artikels stehen. Wenn Sie ein einzelnes Selektionsfeld haben, dass diese 3 Werte enthält und die Werte mit einem / Zeichen voneinander getrennt sind, dann kann das hier zugewiesen werden."

        lblComboSelFeld.Top = radButton3.Top
        ComboSelFeld.Top = radButton4.Top

        nudAnzahl.Visible = False
        lblAnzahl.Visible = False

        lblComboSelFeld.Text = "In welchem Selektionsfeld steht 'Inh / Grund / Refeinheit'"
        If ComboFuellen(BPTabellenname_Auswahl.ARTIKEL, LlFieldType.Text) = 0 Then
            radButton2.Enabled = False
            ComboSelFeld.Enabled = False
        Else
            radButton2.Enabled = True
            ComboSelFeld.Enabled = True

        End If

    End Sub


    ''' <summary>
    ''' Option 2 maps the three slash-separated parts of a text field to minpurchase, maxpurchase
    ''' and purchasesteps, in that order.
    ''' </summary>
    Public Sub Artikel_3()

        lblHeadline.Text = "Schritt 1/" & Artikel_Maxschritte.ToString & " - Gibt es das Selektionsfeld: Min / Max / VPE ?"
        radButton1.Visible = True
        radButton1.Text = "Es gibt kein Feld, das Min / Max / VPE enthält bzw. die Werte kommen aus anderen Feldern"
        radButton2.Visible = True
        radButton2.Text = "Die Daten stehen mit / Zeichen getrennt in nachfolgendem Selektionsfeld:"
        radButton3.Visible = False
        radButton4.Visible = False
        lblHinweis.Text = "Gesucht wird das Selektionsfeld, in dem Mindestbestellmenge / Maximalbestellmenge / Verpackungseinheit eines Artikels stehen. Wenn Sie ein einzelnes Selektionsfeld haben, dass diese 3 Werte enthält und die Werte mit einem / Zeichen voneinander getrennt sind, dann kann das hier zugewiesen werden."

        lblComboSelFeld.Top = radButton3.Top
        ComboSelFeld.Top = radButton4.Top

        nudAnzahl.Visible = False
        lblAnzahl.Visible = False

        lblComboSelFeld.Text = "In welchem Selektionsfeld steht 'Min / Max / VPE'"
        If ComboFuellen(BPTabellenname_Auswahl.ARTIKEL, LlFieldType.Text) = 0 Then
            radButton2.Enabled = False
            ComboSelFeld.Enabled = False
        Else
            radButton2.Enabled = True
            ComboSelFeld.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Option 2 sets every article active, and option 3 derives 'active' from a Boolean field.
    ''' ComboFuellen is asked for LlFieldType.Boolean here, so only fields whose type reads BOOLEAN
    ''' are listed.
    ''' </summary>
    Public Sub Artikel_4()

        lblHeadline.Text = "Schritt 2/" & Artikel_Maxschritte.ToString & " - Gibt es das Selektionsfeld: inaktiv ?"
        radButton1.Visible = True
        radButton1.Text = "Es gibt kein Feld, das inaktiv enthält bzw. die Werte kommen aus anderen Feldern"
        radButton2.Visible = True
        radButton2.Text = "Artikel grundsätzlich aktiv setzen."
        radButton3.Visible = True
        radButton3.Text = "Die Daten stehen in nachfolgendem Selektionsfeld:"
        radButton4.Visible = False
        lblHinweis.Text = "Gesucht wird das Selektionsfeld, in dem bestimmt wird, ob ein Artikel im Shop aktiv ist oder nicht."

        lblComboSelFeld.Top = radButton4.Top
        ComboSelFeld.Top = lblComboSelFeld.Top + 20

        nudAnzahl.Visible = False
        lblAnzahl.Visible = False


        lblComboSelFeld.Text = "In welchem Selektionsfeld steht 'inaktiv'"
        If ComboFuellen(BPTabellenname_Auswahl.ARTIKEL, LlFieldType.Boolean) = 0 Then
            radButton2.Enabled = True
            radButton3.Enabled = False
            ComboSelFeld.Enabled = False
        Else
            radButton2.Enabled = True
            radButton3.Enabled = True
            ComboSelFeld.Enabled = True

        End If

    End Sub


    ''' <summary>
    ''' Uses the number box instead of the combo: the chosen count decides how many image slots stay
    ''' mapped. The range runs from 0 to BPAnzahl_freigeschalteter_Artikelbilder and starts at that
    ''' maximum.
    ''' </summary>
    Public Sub Artikel_5()

        lblHeadline.Text = "Schritt 3/" & Artikel_Maxschritte.ToString & " - Wieviel Bilder sollen übertragen werden ?"
        radButton1.Visible = True
        radButton1.Text = "Die Einstellungen für Bilder sollen nicht verändert werden"
        radButton2.Visible = True
        radButton2.Text = "Es werden x Bilder in den Shop übertragen"
        radButton3.Visible = False
        radButton3.Text = ""
        radButton4.Visible = False
        lblHinweis.Text = "Gesucht wird die Anzahl an Bildern, die in den Shop zum Artikel übertragen werden sollen."

        lblComboSelFeld.Visible = False
        ComboSelFeld.Visible = False

        ' Label and number box take the slots of radButton3 and radButton4, which this step hides.
        lblAnzahl.Top = radButton3.Top
        nudAnzahl.Top = radButton4.Top

        nudAnzahl.Visible = True
        lblAnzahl.Visible = True
        lblAnzahl.Text = "Wieviel Bilder sollen in den Shop?"
        ' Minimum and Maximum are set before Value, so Value is assigned inside the new range.
        ' NumericUpDown throws when Value falls outside Minimum to Maximum.
        nudAnzahl.Minimum = 0
        nudAnzahl.Maximum = BPAnzahl_freigeschalteter_Artikelbilder
        nudAnzahl.Value = BPAnzahl_freigeschalteter_Artikelbilder

    End Sub

    ''' <summary>
    ''' Option 2 maps N variant slots. Option 3, or a count of 0, clears all ten slots after a
    ''' confirmation. The limit of 10 matches the ten slots the save step walks, and 3 is only the
    ''' preset count.
    ''' </summary>
    Public Sub Artikel_6()

        lblHeadline.Text = "Schritt 4/" & Artikel_Maxschritte.ToString & " - Varianteneinstellungen ?"
        radButton1.Visible = True
        radButton1.Text = "Die Einstellungen für Varianten/Ausprägungen sollen nicht verändert werden"
        radButton2.Visible = True
        radButton2.Text = "Ich arbeite mit dem büro+ Variantenmodul und setze X Varianten/Ausprägungen ein."
        radButton3.Visible = True
        radButton3.Text = "Ich arbeite mit Selektionsfeldern als Variante und setze X Varianten ein."
        radButton4.Visible = False
        lblHinweis.Text = "Anzahl an Ausprägungen, die in den Shop zum Artikel übertragen werden sollen. Sie haben Farbe + Größe, dann stellen Sie 2 als Anzahl ein."

        lblComboSelFeld.Visible = False
        ComboSelFeld.Visible = False

        ' Because radButton3 is visible in this step, the label goes to the slot of radButton4 and
        ' the box sits 20 pixels below it.
        lblAnzahl.Top = radButton4.Top
        nudAnzahl.Top = lblAnzahl.Top + 20

        nudAnzahl.Visible = True
        lblAnzahl.Visible = True
        lblAnzahl.Text = "Wieviel Varianten sollen in den Shop?"
        nudAnzahl.Minimum = 0
        nudAnzahl.Maximum = 10
        nudAnzahl.Value = 3

    End Sub
    ''' <summary>
    ''' Option 1 keeps the mapping, option 2 removes it and option 3 maps a field. Without text
    ''' fields only options 1 and 2 stay usable.
    ''' </summary>
    Public Sub Artikel_7()

        lblHeadline.Text = "Schritt 5/" & Artikel_Maxschritte.ToString & " - Gibt es ein Selektionsfeld für META-Keywords ?"
        radButton1.Visible = True
        radButton1.Text = "Die Feldzuweisung soll nicht verändert werden."
        radButton2.Visible = True
        radButton2.Text = "Es gibt kein Feld, in dem die META-Keywords stehen."
        radButton3.Visible = True
        radButton3.Text = "Die Daten stehen mit in nachfolgendem Selektionsfeld:"
        radButton4.Visible = False
        lblHinweis.Text = "Gesucht wird das Selektionsfeld, in dem die META-Keywords eines Artikels stehen."

        lblComboSelFeld.Top = radButton4.Top
        ComboSelFeld.Top = lblComboSelFeld.Top + 20

        nudAnzahl.Visible = False
        lblAnzahl.Visible = False


        lblComboSelFeld.Text = "In welchem Selektionsfeld steht 'META-Keywords'"
        If ComboFuellen(BPTabellenname_Auswahl.ARTIKEL, LlFieldType.Text) = 0 Then
            radButton2.Enabled = True
            radButton3.Enabled = False
            ComboSelFeld.Enabled = False
        Else
            radButton2.Enabled = True
            radButton3.Enabled = True
            ComboSelFeld.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Same three options as Artikel_7, applied to metaTitle instead of keywords: 1 keeps, 2 clears
    ''' and deactivates, and 3 maps a text field.
    ''' </summary>
    Public Sub Artikel_8()

        lblHeadline.Text = "Schritt 6 /" & Artikel_Maxschritte.ToString & " - Gibt es ein Selektionsfeld für META-Titel ?"
        radButton1.Visible = True
        radButton1.Text = "Die Feldzuweisung soll nicht verändert werden."
        radButton2.Visible = True
        radButton2.Text = "Es gibt kein Feld, in dem die META-Titel stehen."
        radButton3.Visible = True
        radButton3.Text = "Die Daten stehen mit in nachfolgendem Selektionsfeld:"
        radButton4.Visible = False
        lblHinweis.Text = "Gesucht wird das Selektionsfeld, in dem die META-Titel eines Artikels stehen."

        lblComboSelFeld.Top = radButton4.Top
        ComboSelFeld.Top = lblComboSelFeld.Top + 20

        nudAnzahl.Visible = False
        lblAnzahl.Visible = False


        lblComboSelFeld.Text = "In welchem Selektionsfeld steht 'META-Titel'"
        If ComboFuellen(BPTabellenname_Auswahl.ARTIKEL, LlFieldType.Text) = 0 Then
            radButton2.Enabled = True
            radButton3.Enabled = False
            ComboSelFeld.Enabled = False
        Else
            radButton2.Enabled = True
            radButton3.Enabled = True
            ComboSelFeld.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Option 2 sets shippingfree to a constant 0, and option 3 derives it from a Boolean field
    ''' listed by ComboFuellen with LlFieldType.Boolean.
    ''' </summary>
    Public Sub Artikel_9()

        lblHeadline.Text = "Schritt 7/" & Artikel_Maxschritte.ToString & " - Gibt es das Selektionsfeld: frachtfrei ?"
        radButton1.Visible = True
        radButton1.Text = "Es gibt kein Feld, das frachtfrei enthält bzw. die Werte kommen aus anderen Feldern"
        radButton2.Visible = True
        radButton2.Text = "Artikel grundsätzlich nicht frachtfrei setzen."
        radButton3.Visible = True
        radButton3.Text = "Die Daten stehen in nachfolgendem Selektionsfeld:"
        radButton4.Visible = False
        lblHinweis.Text = "Gesucht wird das Selektionsfeld, in dem bestimmt wird, ob ein Artikel frachtfrei geliefert wird oder nicht."

        lblComboSelFeld.Top = radButton4.Top
        ComboSelFeld.Top = lblComboSelFeld.Top + 20

        nudAnzahl.Visible = False
        lblAnzahl.Visible = False


        lblComboSelFeld.Text = "In welchem Selektionsfeld steht 'frachtfrei'"
        If ComboFuellen(BPTabellenname_Auswahl.ARTIKEL, LlFieldType.Boolean) = 0 Then
            radButton2.Enabled = True
            radButton3.Enabled = False
            ComboSelFeld.Enabled = False
        Else
            radButton2.Enabled = True
            radButton3.Enabled = True
            ComboSelFeld.Enabled = True

        End If

    End Sub


    ''' <summary>
    ''' Rebuilds ComboSelFeld from one of three global dictionaries of selection fields, keeping
    ''' entries whose Fieldtype text matches the requested LlFieldType. Returns the item count so
    ''' each step can enable or disable its 'use this field' option. Only LlFieldType.Text and
    ''' LlFieldType.Boolean add items; any other type leaves the list empty and returns 0.
    ''' </summary>
    Private Function ComboFuellen(Quelltabelle As BPTabellenname_Auswahl, Feldtyp As LlFieldType) As Integer
        Dim SelFeld As String
        Dim Eintrag As DictionaryEntry

        ' Clearing first drops the entries of a previous step. The text is reset too, because a
        ' ComboBox can keep typed text that is not in its list.
        ComboSelFeld.Items.Clear()
        ComboSelFeld.Text = ""

        Select Case Quelltabelle
            Case BPTabellenname_Auswahl.ARTIKEL
                For Each Eintrag In BPSelFeldArtikel
                    ' Each dictionary value is stored in the shared BPSelFeld variable before it
                    ' is read, so after the loop BPSelFeld holds the last entry visited.
                    BPSelFeld = Eintrag.Value

                    Select Case Feldtyp
                        Case LlFieldType.Text
                            ' The type name is compared in upper case, so String or WideString in
                            ' any casing counts as text.
                            If ((BPSelFeld.Fieldtype.ToString.ToUpper = "STRING") Or (BPSelFeld.Fieldtype.ToString.ToUpper = "WIDESTRING")) Then
                                ' Items read 'SEL<SelNumber> - <Fieldinfo> - <Fieldtype>'. For
                                ' example, SelNumber 5, Fieldinfo 'Masse' and type String give
                                ' 'SEL5 - Masse - String'. CmdWeiterSave_Click relies on the 'SEL'
                                ' prefix and the first ' -' to cut out 'SEL5'.
                                SelFeld = "SEL" & BPSelFeld.SelNumber & " - " & BPSelFeld.Fieldinfo & " - " & BPSelFeld.Fieldtype.ToString
                                ComboSelFeld.Items.Add(SelFeld)
                            End If
                        Case LlFieldType.Boolean
                            If BPSelFeld.Fieldtype.ToString.ToUpper = "BOOLEAN" Then
                                SelFeld = "SEL" & BPSelFeld.SelNumber & " - " & BPSelFeld.Fieldinfo & " - " & BPSelFeld.Fieldtype.ToString
                                ComboSelFeld.Items.Add(SelFeld)
                            End If
                    End Select

                Next
            Case BPTabellenname_Auswahl.ARTIKELKATEGORIEN
                For Each Eintrag In BPSelFeldArtikelKategorien
                    BPSelFeld = Eintrag.Value

                    Select Case Feldtyp
                        Case LlFieldType.Text
                            If ((BPSelFeld.Fieldtype.ToString.ToUpper = "STRING") Or (BPSelFeld.Fieldtype.ToString.ToUpper = "WIDESTRING")) Then
                                SelFeld = "SEL" & BPSelFeld.SelNumber & " - " & BPSelFeld.Fieldinfo & " - " & BPSelFeld.Fieldtype.ToString
                                ComboSelFeld.Items.Add(SelFeld)
                            End If
                        Case LlFieldType.Boolean
                            If BPSelFeld.Fieldtype.ToString.ToUpper = "BOOLEAN" Then
                                SelFeld = "SEL" & BPSelFeld.SelNumber & " - " & BPSelFeld.Fieldinfo & " - " & BPSelFeld.Fieldtype.ToString
                                ComboSelFeld.Items.Add(SelFeld)
                            End If
                    End Select
                Next
            ' In the Vorgang steps, the selected VORGANG field becomes the target field name
            ' itself rather than the source inside a formula.
            Case BPTabellenname_Auswahl.VORGANG
                For Each Eintrag In BPSelFeldVorgang
                    BPSelFeld = Eintrag.Value

                    Select Case Feldtyp
                        Case LlFieldType.Text
                            If ((BPSelFeld.Fieldtype.ToString.ToUpper = "STRING") Or (BPSelFeld.Fieldtype.ToString.ToUpper = "WIDESTRING")) Then
                                SelFeld = "SEL" & BPSelFeld.SelNumber & " - " & BPSelFeld.Fieldinfo & " - " & BPSelFeld.Fieldtype.ToString
                                ComboSelFeld.Items.Add(SelFeld)
                            End If
                        Case LlFieldType.Boolean
                            If BPSelFeld.Fieldtype.ToString.ToUpper = "BOOLEAN" Then
                                SelFeld = "SEL" & BPSelFeld.SelNumber & " - " & BPSelFeld.Fieldinfo & " - " & BPSelFeld.Fieldtype.ToString
                                ComboSelFeld.Items.Add(SelFeld)
                            End If
                    End Select
                Next

        End Select

        ' Setting index 0 throws on an empty list. The exception is caught and ignored, so an
        ' empty combo simply shows no selection.
        Try
            ComboSelFeld.SelectedIndex = 0
        Catch ex As Exception

        End Try

        ' Clearing leftover text makes the SEL check in CmdWeiterSave_Click fail when the list is
        ' empty.
        If ComboSelFeld.Items.Count = 0 Then
            ComboSelFeld.Text = ""
        End If

        ' The count is read after the loops, so it reflects only the entries this call added.
        Return ComboSelFeld.Items.Count

    End Function

    ''' <summary>
    ''' Returns Abort, unlike cmdWeiter, which returns Cancel. Neither button writes to
    ''' Feldzuweisungen.
    ''' </summary>
    Private Sub CmdAbbruch_Click(sender As Object, e As EventArgs) Handles cmdAbbruch.Click
        DialogResult = DialogResult.Abort
    End Sub

    Private Sub CmdWeiter_Click(sender As Object, e As EventArgs) Handles cmdWeiter.Click
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Writes the choice of the current step to Feldzuweisungen, branching on Assistentformular
    ''' just as FrmAssistent_Shown does. Input errors set DialogResult.None and leave the Sub, which
    ''' keeps a modally shown dialog open for another try. Otherwise the last line sets OK. Every
    ''' statement is built by string concatenation and run one at a time through
    ''' FBExecuteSQLNonQuery.
    ''' </summary>
    Private Sub CmdWeiterSave_Click(sender As Object, e As EventArgs) Handles cmdWeiterSave.Click
        Dim SelFeld As String = ""
        Dim Kontext As String
        Dim SQLCMD As String = ""
        Dim CMDTitle As String = ""
        Dim Zahlarten As String = ""
        Dim Anzahl As Integer = 0
        Dim CNT As Integer = 0
        Dim WertSelFeld As DataRow
        Dim Wert As String = ""
        Dim MetaKeywords As String = ""

        Kontext = Assistentformular

        Select Case Kontext
            Case "ARTIKEL_1"

                ' Option 2 empties the three mappings and marks them inaktiv with Feldnoupdate
                ' set. Any other choice that reaches this point is option 3, because option 1
                ' leaves cmdWeiterSave disabled and radButton4 is hidden.
                If txtRadOption.Text = "2" Then
                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='',inaktiv='TRUE',Feldnoupdate='True' where Feldzuweisungen.feldname='length' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")


                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='',inaktiv='TRUE',Feldnoupdate='True' where Feldzuweisungen.feldname='width' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")


                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='',inaktiv='TRUE',Feldnoupdate='True' where Feldzuweisungen.feldname='height' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")


                Else

                    ' Rejects combo text that does not start with SEL, which covers both an empty
                    ' list and free text typed into the combo.
                    If ComboSelFeld.Text.ToUpper.StartsWith("SEL") = False Then
                        MessageBox.Show("Das Selektionsfeld scheint nicht korrekt zu sein - so kann nichts zugewiesen werden!")
                        DialogResult = DialogResult.None
                        Exit Sub
                    End If

                    ' InStr is 1-based, so for 'SEL5 - Masse - String' it returns 5, and Left
                    ' keeps 'SEL5 ', trimmed to 'SEL5'. Text without ' -' makes InStr return 0 and
                    ' leaves the name empty.
                    SelFeld = Strings.Left(ComboSelFeld.Text, InStr(ComboSelFeld.Text, " -")).Trim
                    ' TOKEN$ with positions 0, 1 and 2 and the separator / takes the successive
                    ' parts of the slash-separated value. For a field holding '10/20/30', VAL
                    ' yields 10, 20 and 30 for length, width and height. Doubled quotes in the VB
                    ' literal end up as single double quotes in the stored formula.
                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='VAL(TOKEN$(ARTIKEL." & SelFeld & ",0,""/""))' where Feldzuweisungen.feldname='length' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='VAL(TOKEN$(ARTIKEL." & SelFeld & ",1,""/""))' where Feldzuweisungen.feldname='width' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='VAL(TOKEN$(ARTIKEL." & SelFeld & ",2,""/""))' where Feldzuweisungen.feldname='height' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                End If


            ' No option check here: Artikel_2 offers only keep and this mapping, and keep cannot
            ' be saved.
            Case "ARTIKEL_2"

                If ComboSelFeld.Text.ToUpper.StartsWith("SEL") = False Then
                    MessageBox.Show("Das Selektionsfeld scheint nicht korrekt zu sein - so kann nichts zugewiesen werden!")
                    DialogResult = DialogResult.None
                    Exit Sub
                End If

                SelFeld = Strings.Left(ComboSelFeld.Text, InStr(ComboSelFeld.Text, " -")).Trim
                SQLCMD = "update Feldzuweisungen set Feldzuweisung='VAL(TOKEN$(ARTIKEL." & SelFeld & ",0,""/""))' where Feldzuweisungen.feldname='purchaseunit' and feldzuweisungen.zieltabelle='s_articles_details';"
                FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                SQLCMD = "update Feldzuweisungen set Feldzuweisung='VAL(TOKEN$(ARTIKEL." & SelFeld & ",1,""/""))' where Feldzuweisungen.feldname='referenceunit' and feldzuweisungen.zieltabelle='s_articles_details';"
                FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                ' unitID is left unmapped. The message names the field to use, e.g.
                ' 'ARTIKEL.SEL5'.
                MessageBox.Show("Die Feldzuweisung für 'unitID' bitte noch mit dem MagicButton lösen. Das zu verwendende Selektionsfeld ist das Feld: 'ARTIKEL." & SelFeld)


            ' Same parsing as ARTIKEL_1, with parts 0, 1 and 2 going to minpurchase, maxpurchase
            ' and purchasesteps.
            Case "ARTIKEL_3"

                If ComboSelFeld.Text.ToUpper.StartsWith("SEL") = False Then
                    MessageBox.Show("Das Selektionsfeld scheint nicht korrekt zu sein - so kann nichts zugewiesen werden!")
                    DialogResult = DialogResult.None
                    Exit Sub
                End If

                SelFeld = Strings.Left(ComboSelFeld.Text, InStr(ComboSelFeld.Text, " -")).Trim
                SQLCMD = "update Feldzuweisungen set Feldzuweisung='VAL(TOKEN$(ARTIKEL." & SelFeld & ",0,""/""))' where Feldzuweisungen.feldname='minpurchase' and feldzuweisungen.zieltabelle='s_articles_details';"
                FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                SQLCMD = "update Feldzuweisungen set Feldzuweisung='VAL(TOKEN$(ARTIKEL." & SelFeld & ",1,""/""))' where Feldzuweisungen.feldname='maxpurchase' and feldzuweisungen.zieltabelle='s_articles_details';"
                FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                SQLCMD = "update Feldzuweisungen set Feldzuweisung='VAL(TOKEN$(ARTIKEL." & SelFeld & ",2,""/""))' where Feldzuweisungen.feldname='purchasesteps' and feldzuweisungen.zieltabelle='s_articles_details';"
                FBExecuteSQLNonQuery(SQLCMD, Nothing, "")


            Case "ARTIKEL_4"
                If txtRadOption.Text = "2" Then
                    ' Option 2 writes the constant 1 to 'active' in both target tables,
                    ' s_articles_details and s_articles.
                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='1' where Feldzuweisungen.feldname='active' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='1' where Feldzuweisungen.feldname='active' and feldzuweisungen.zieltabelle='s_articles';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                Else
                    If ComboSelFeld.Text.ToUpper.StartsWith("SEL") = False Then
                        MessageBox.Show("Das Selektionsfeld scheint nicht korrekt zu sein - so kann nichts zugewiesen werden!")
                        DialogResult = DialogResult.None
                        Exit Sub
                    End If

                    SelFeld = Strings.Left(ComboSelFeld.Text, InStr(ComboSelFeld.Text, " -")).Trim
                    ' The Boolean field means inactive, so the formula inverts it: true gives 0
                    ' and anything else gives 1. The same formula goes to both target tables.
                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='IF(ARTIKEL." & SelFeld & "=true,0,1)' where Feldzuweisungen.feldname='active' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='IF(ARTIKEL." & SelFeld & "=true,0,1)' where Feldzuweisungen.feldname='active' and feldzuweisungen.zieltabelle='s_articles';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                End If


            ' txtRadOption is not read here; the count alone decides. Saving still needs option 2
            ' selected, since option 1 disables the save button.
            Case "ARTIKEL_5"
                ' Walks the twelve image slots from 12 down to 1. Slots above the chosen count are
                ' emptied and switched off, and the others get a file-name formula and are
                ' switched on. With nudAnzahl at 3, slots 12 to 4 are cleared and slots 3, 2 and 1
                ' are mapped. Slots above 12 are not touched, whatever maximum the number box
                ' allowed.
                For CNT = 12 To 1 Step -1
                    If nudAnzahl.Value < CNT Then
                        SQLCMD = "update Feldzuweisungen set Feldzuweisung='' where Feldzuweisungen.feldname='SCSW_BILD" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                        SQLCMD = "update Feldzuweisungen set Feldzuweisung='' where Feldzuweisungen.feldname='SCSW_BILDBESCHREIBUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_img';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                        ' Each cleared slot gets its formula emptied and its FeldNoUpdate and
                        ' INAKTIV flags set, for both the image row in s_articles and the
                        ' description row in s_articles_img.
                        SQLCMD = "update Feldzuweisungen set FeldNoUpdate='True',INAKTIV='True' where Feldzuweisungen.feldname='SCSW_BILDBESCHREIBUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_img';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                        SQLCMD = "update Feldzuweisungen set FeldNoUpdate='True',INAKTIV='True' where Feldzuweisungen.feldname='SCSW_BILD" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                    Else
                        ' Slot 1 reads ARTIKEL.Bild, and later slots read ARTIKEL.Bild2 and up.
                        ' The formula appends ArtNr, '-', and KuBez1 with spaces replaced by '-',
                        ' cut to 95 characters, then a '-n' suffix. For example, ArtNr 100 and
                        ' KuBez1 'Roter Ball' in slot 2 give ARTIKEL.Bild2 followed by
                        ' '100-Roter-Ball-2'.
                        If CNT = 1 Then
                            SQLCMD = "Update Feldzuweisungen set Feldzuweisung='ARTIKEL.Bild+LEFT$(ARTIKEL.ArtNr+""-""+StrSubst$(ARTIKEL.KuBez1,"" "",""-""),95)+""-1""' where Feldzuweisungen.feldname='SCSW_BILD" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                        Else
                            SQLCMD = "Update Feldzuweisungen set Feldzuweisung='ARTIKEL.Bild" & CNT.ToString & "+LEFT$(ARTIKEL.ArtNr+""-""+StrSubst$(ARTIKEL.KuBez1,"" "",""-""),95)+""-" & CNT.ToString & """' where Feldzuweisungen.feldname='SCSW_BILD" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                        End If

                        ' Every mapped slot takes its image description from ARTIKEL.KuBez1 and
                        ' has both flags reset to False.
                        SQLCMD = "update Feldzuweisungen set Feldzuweisung='ARTIKEL.KuBez1' where Feldzuweisungen.feldname='SCSW_BILDBESCHREIBUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_img';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                        SQLCMD = "update Feldzuweisungen set FeldNoUpdate='False',INAKTIV='False' where Feldzuweisungen.feldname='SCSW_BILDBESCHREIBUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_img';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")


                        SQLCMD = "update Feldzuweisungen set FeldNoUpdate='False',INAKTIV='False' where Feldzuweisungen.feldname='SCSW_BILD" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                    End If

                Next

            Case "ARTIKEL_6"
                ' Option 3 and a count of 0 both clear every variant slot, each after its own
                ' Yes/No question. Option 2 with a count above 0 takes the Else branch and maps
                ' the slots.
                If (txtRadOption.Text = "3") Or (nudAnzahl.Value = 0) Then
                    If txtRadOption.Text = "3" Then
                        Meldung = "Die Daten in den Feldern werden hier nur gelöscht - die Zuweisung kann nicht automatisch passieren. Entsprechende Datenfelder leeren?"
                        ' Button2 is the default, so pressing Enter answers No, which clears
                        ' nothing and keeps the dialog open.
                        If MessageBox.Show(Meldung, "Leeren?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, CType(0, MessageBoxOptions), False) = DialogResult.No Then
                            DialogResult = DialogResult.None
                            Exit Sub
                        End If
                    Else
                        Meldung = "Microtech Varianten sind eingestellt, aber in der Auswahl wurden nur 0 Varianten gewählt. Werte leeren?"
                        If MessageBox.Show(Meldung, "Leeren?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, CType(0, MessageBoxOptions), False) = DialogResult.No Then
                            DialogResult = DialogResult.None
                            Exit Sub
                        End If
                    End If
                    ' All ten slots of the six variant field groups are emptied and set inactive
                    ' with no updates. The name fields are handled in both s_articles_details and
                    ' s_core_translations.
                    For CNT = 1 To 10
                        SQLCMD = "update Feldzuweisungen set Feldzuweisung='',Feldnoupdate='True',Inaktiv='True' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                        SQLCMD = "update Feldzuweisungen set Feldzuweisung='',Feldnoupdate='True',Inaktiv='True' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_core_translations';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                        SQLCMD = "update Feldzuweisungen set Feldzuweisung='',Feldnoupdate='True',Inaktiv='True' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG_POS" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                        SQLCMD = "update Feldzuweisungen set Feldzuweisung='',Feldnoupdate='True',Inaktiv='True' where Feldzuweisungen.feldname='SCSW_VARVARIANTE" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                        SQLCMD = "update Feldzuweisungen set Feldzuweisung='',Feldnoupdate='True',Inaktiv='True' where Feldzuweisungen.feldname='SCSW_VARVARIANTE" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_core_translations';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                        SQLCMD = "update Feldzuweisungen set Feldzuweisung='',Feldnoupdate='True',Inaktiv='True' where Feldzuweisungen.feldname='SCSW_VARVARIANTE_POS" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                    Next

                    ' After clearing, the flags describe a plain article: SCSW_VARISTSTANDARD
                    ' true, the main-article and variant flags false, the main number taken from
                    ' ArtNr, and additionaltext empty.
                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='true' where Feldzuweisungen.feldname='SCSW_VARISTSTANDARD' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='false' where Feldzuweisungen.feldname='SCSW_VARISTHAUPTARTIKEL' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='Artikel.ArtNr' where Feldzuweisungen.feldname='SCSW_VARHAUPTARTIKELNUMMER' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='false' where Feldzuweisungen.feldname='SCSW_VARISTVARIANTE' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='' where Feldzuweisungen.feldname='additionaltext' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")


                Else
                    ' A count above BPAnzahl_freigeschalteter_Artikelvarianten is refused before
                    ' any statement runs.
                    If System.Convert.ToInt32(nudAnzahl.Value) > BPAnzahl_freigeschalteter_Artikelvarianten Then
                        MessageBox.Show("Sie haben mehr Varianten hier eingestellt(" & System.Convert.ToInt32(nudAnzahl.Value).ToString & "), als in Ihrem büro+ (" & BPAnzahl_freigeschalteter_Artikelvarianten.ToString & ") möglich sind. Die Einstellung kann so nicht stimmen.")
                        DialogResult = DialogResult.None
                        Exit Sub
                    End If
                    ' MetaKeywords builds the additionaltext formula in pieces. This opens an
                    ' outer if on ArtNrAMV, which is closed after the loop.
                    MetaKeywords = "if(nullsafe(ARTIKEL.ArtNrAMV,"""")<>"""","
                    Anzahl = System.Convert.ToInt32(nudAnzahl.Value)
                    For CNT = 1 To Anzahl
                        ' For each slot CNT, token 0 of the pipe-separated
                        ' ARTIKEL_MANDANT_ARTAP<CNT>.Bez goes to s_articles_details and token 1
                        ' goes to s_core_translations. Each value is followed by separate updates
                        ' that clear inaktiv and feldnoupdate.
                        SQLCMD = "update Feldzuweisungen set Feldzuweisung='token$(ARTIKEL_MANDANT_ARTAP" & CNT.ToString & ".Bez,0,""|"")' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                        SQLCMD = "update Feldzuweisungen set inaktiv='False' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                        SQLCMD = "update Feldzuweisungen set feldnoupdate='False' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                        SQLCMD = "update Feldzuweisungen set Feldzuweisung='token$(ARTIKEL_MANDANT_ARTAP" & CNT.ToString & ".Bez,1,""|"")' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_core_translations';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                        SQLCMD = "update Feldzuweisungen set inaktiv='False' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_core_translations';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                        SQLCMD = "update Feldzuweisungen set feldnoupdate='False' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_core_translations';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                        ' The position field receives the slot number itself, e.g. '2' for
                        ' SCSW_VARAUSPRAEGUNG_POS2.
                        SQLCMD = "update Feldzuweisungen set Feldzuweisung='" & CNT.ToString & "' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG_POS" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                        SQLCMD = "update Feldzuweisungen set inaktiv='False' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG_POS" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                        SQLCMD = "update Feldzuweisungen set feldnoupdate='False' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG_POS" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")


                        ' The variant value is taken from token 0 of ARTIKEL.ArtAusPVarBez<CNT>
                        ' only when the matching token of the ARTAP name is not empty. This if has
                        ' no else part. Token 1 is used the same way for s_core_translations.
                        CMDTitle = "if(token$(ARTIKEL_MANDANT_ARTAP" & CNT.ToString & ".Bez,0,""|"")<>"""",token$(ARTIKEL.ArtAusPVarBez" & CNT.ToString & ",0,""|""))"
                        SQLCMD = "Update Feldzuweisungen set Feldzuweisung='" & CMDTitle & "' where Feldname='SCSW_VARVARIANTE" & CNT.ToString & "' and Zieltabelle='s_articles_details';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                        SQLCMD = "update Feldzuweisungen set inaktiv='False' where Feldzuweisungen.feldname='SCSW_VARVARIANTE" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                        SQLCMD = "update Feldzuweisungen set feldnoupdate='False' where Feldzuweisungen.feldname='SCSW_VARVARIANTE" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                        CMDTitle = "if(token$(ARTIKEL_MANDANT_ARTAP" & CNT.ToString & ".Bez,1,""|"")<>"""",token$(ARTIKEL.ArtAusPVarBez" & CNT.ToString & ",1,""|""))"
                        SQLCMD = "update Feldzuweisungen set Feldzuweisung='" & CMDTitle & "' where Feldzuweisungen.feldname='SCSW_VARVARIANTE" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_core_translations';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                        SQLCMD = "update Feldzuweisungen set inaktiv='False' where Feldzuweisungen.feldname='SCSW_VARVARIANTE" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_core_translations';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                        SQLCMD = "update Feldzuweisungen set feldnoupdate='False' where Feldzuweisungen.feldname='SCSW_VARVARIANTE" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_core_translations';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                        ' The variant position comes from the numeric value of
                        ' ARTIKEL.ArtAusPVar<CNT>.
                        SQLCMD = "update Feldzuweisungen set Feldzuweisung='val(ARTIKEL.ArtAusPVar" & CNT.ToString & ")' where Feldzuweisungen.feldname='SCSW_VARVARIANTE_POS" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                        SQLCMD = "update Feldzuweisungen set inaktiv='False' where Feldzuweisungen.feldname='SCSW_VARVARIANTE_POS" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                        SQLCMD = "update Feldzuweisungen set feldnoupdate='False' where Feldzuweisungen.feldname='SCSW_VARVARIANTE_POS" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                        FBExecuteSQLNonQuery(SQLCMD, Nothing, "")


                        ' Slot 1 starts the list, and later slots prepend ' | '. Pipes inside a
                        ' value become commas, and empty values or the text '(Zugriff verwährt!)'
                        ' add nothing. With Anzahl 2, the closing ',"")' appended after the loop
                        ' gives if(nullsafe(ARTIKEL.ArtNrAMV,"")<>"", if(…Bez1…)+if(…Bez2…),""),
                        ' so additionaltext stays empty when ArtNrAMV is empty.
                        If CNT = 1 Then
                            MetaKeywords = MetaKeywords & " if (ARTIKEL.ArtAusPVarBez1<>"""" and ARTIKEL.ArtAusPVarBez1<>""(Zugriff verwährt!)"",chrsubst$(artikel.artauspvarbez1,""|"","",""),"""")"
                        Else
                            MetaKeywords = MetaKeywords & "+if (ARTIKEL.ArtAusPVarBez" & CNT.ToString & "<>"""" and ARTIKEL.ArtAusPVarBez" & CNT.ToString & "<>""(Zugriff verwährt!)"","" | "" +chrsubst$(artikel.artauspvarbez" & CNT.ToString & ",""|"","",""),"""")"
                        End If

                    Next
                    MetaKeywords = MetaKeywords & ","""")"

                    ' The finished formula is stored in additionaltext. It contains only double
                    ' quotes, so the single quotes around it delimit the SQL literal.
                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='" & MetaKeywords & "' where Feldzuweisungen.feldname='additionaltext' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                    ' SCSW_VARDARSTELLUNG is fixed to Darstellung:Standard.
                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='Darstellung:Standard' where Feldzuweisungen.feldname='SCSW_VARDARSTELLUNG' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                    ' The main article number falls back to ArtNr when ArtNrAMV is empty. The
                    ' main-article flag follows VariantenKz and the variant flag follows
                    ' ArtikelArt.
                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='if(ARTIKEL.ArtNrAMV="""",ARTIKEL.ARTNR,ARTIKEL.ArtNrAMV)' where Feldzuweisungen.feldname='SCSW_VARHAUPTARTIKELNUMMER' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='if(ARTIKEL.VariantenKz=true,true,false)' where Feldzuweisungen.feldname='SCSW_VARISTHAUPTARTIKEL' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='if(ARTIKEL.ArtikelArt=5,true,false)' where Feldzuweisungen.feldname='SCSW_VARISTVARIANTE' and feldzuweisungen.zieltabelle='s_articles_details';"
                    FBExecuteSQLNonQuery(SQLCMD, Nothing, "")


                    ' Slots from count+1 to 10 are emptied and deactivated, e.g. a count of 3
                    ' clears slots 4 to 10. At a count of 10 the If skips the loop.
                    If nudAnzahl.Value < 10 Then
                        For CNT = System.Convert.ToInt32(nudAnzahl.Value) + 1 To 10
                            SQLCMD = "update Feldzuweisungen set Feldzuweisung='' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                            SQLCMD = "update Feldzuweisungen set inaktiv='True' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                            SQLCMD = "update Feldzuweisungen set feldnoupdate='True' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                            SQLCMD = "update Feldzuweisungen set Feldzuweisung='' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_core_translations';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                            SQLCMD = "update Feldzuweisungen set inaktiv='True' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_core_translations';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                            SQLCMD = "update Feldzuweisungen set feldnoupdate='True' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_core_translations';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")


                            SQLCMD = "update Feldzuweisungen set Feldzuweisung='' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG_POS" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                            SQLCMD = "update Feldzuweisungen set inaktiv='True' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG_POS" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                            SQLCMD = "update Feldzuweisungen set feldnoupdate='True' where Feldzuweisungen.feldname='SCSW_VARAUSPRAEGUNG_POS" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                            SQLCMD = "update Feldzuweisungen set Feldzuweisung='' where Feldzuweisungen.feldname='SCSW_VARVARIANTE" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                            SQLCMD = "update Feldzuweisungen set inaktiv='True' where Feldzuweisungen.feldname='SCSW_VARVARIANTE" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                            SQLCMD = "update Feldzuweisungen set feldnoupdate='True' where Feldzuweisungen.feldname='SCSW_VARVARIANTE" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                            SQLCMD = "update Feldzuweisungen set Feldzuweisung='' where Feldzuweisungen.feldname='SCSW_VARVARIANTE" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_core_translations';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                            SQLCMD = "update Feldzuweisungen set inaktiv='True' where Feldzuweisungen.feldname='SCSW_VARVARIANTE" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_core_translations';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                            SQLCMD = "update Feldzuweisungen set feldnoupdate='True' where Feldzuweisungen.feldname='SCSW_VARVARIANTE" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_core_translations';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")


                            SQLCMD = "update Feldzuweisungen set Feldzuweisung='' where Feldzuweisungen.feldname='SCSW_VARVARIANTE_POS" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                            SQLCMD = "update Feldzuweisungen set inaktiv='True' where Feldzuweisungen.feldname='SCSW_VARVARIANTE_POS" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")
                            SQLCMD = "update Feldzuweisungen set feldnoupdate='True' where Feldzuweisungen.feldname='SCSW_VARVARIANTE_POS" & CNT.ToString & "' and feldzuweisungen.zieltabelle='s_articles_details';"
                            FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                        Next


                    End If

                    MessageBox.Show("Prüfen Sie noch das Feld SCSW_VARISTSTANDARD !")

                End If


            Case "ARTIKEL_7"
                ' Each branch builds one statement, which runs once after the If. Option 2 empties
                ' and deactivates keywords, and option 3 maps the chosen field and activates it.
                If txtRadOption.Text = "2" Then
                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='',inaktiv='TRUE',Feldnoupdate='TRUE' where Feldzuweisungen.feldname='keywords' and feldzuweisungen.zieltabelle='s_articles';"
                Else
                    If ComboSelFeld.Text.ToUpper.StartsWith("SEL") = False Then
                        MessageBox.Show("Das Selektionsfeld scheint nicht korrekt zu sein - so kann nichts zugewiesen werden!")
                        DialogResult = DialogResult.None
                        Exit Sub
                    End If

                    SelFeld = Strings.Left(ComboSelFeld.Text, InStr(ComboSelFeld.Text, " -")).Trim
                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='ARTIKEL." & SelFeld & "',inaktiv='FALSE',Feldnoupdate='FALSE' where Feldzuweisungen.feldname='keywords' and feldzuweisungen.zieltabelle='s_articles';"
                End If
                FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

            Case "ARTIKEL_8"
                ' Same structure as ARTIKEL_7, aimed at metaTitle.
                If txtRadOption.Text = "2" Then
                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='',inaktiv='TRUE',Feldnoupdate='TRUE' where Feldzuweisungen.feldname='metaTitle' and feldzuweisungen.zieltabelle='s_articles';"
                Else
                    If ComboSelFeld.Text.ToUpper.StartsWith("SEL") = False Then
                        MessageBox.Show("Das Selektionsfeld scheint nicht korrekt zu sein - so kann nichts zugewiesen werden!")
                        DialogResult = DialogResult.None
                        Exit Sub
                    End If

                    SelFeld = Strings.Left(ComboSelFeld.Text, InStr(ComboSelFeld.Text, " -")).Trim
                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='ARTIKEL." & SelFeld & "',inaktiv='FALSE',Feldnoupdate='FALSE' where Feldzuweisungen.feldname='metaTitle' and feldzuweisungen.zieltabelle='s_articles';"
                End If
                FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

            Case "ARTIKEL_9"
                If txtRadOption.Text = "2" Then
                    ' Option 2 keeps the mapping active but with the constant 0. Option 3 passes
                    ' the Boolean through as 1 or 0.
                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='0',inaktiv='FALSE',Feldnoupdate='FALSE'  where Feldzuweisungen.feldname='shippingfree'and feldzuweisungen.zieltabelle='s_articles_details';"
                Else
                    If ComboSelFeld.Text.ToUpper.StartsWith("SEL") = False Then
                        MessageBox.Show("Das Selektionsfeld scheint nicht korrekt zu sein - so kann nichts zugewiesen werden!")
                        DialogResult = DialogResult.None
                        Exit Sub
                    End If

                    SelFeld = Strings.Left(ComboSelFeld.Text, InStr(ComboSelFeld.Text, " -")).Trim
                    SQLCMD = "update Feldzuweisungen set Feldzuweisung='IF(ARTIKEL." & SelFeld & "=true,1,0)',inaktiv='FALSE',Feldnoupdate='FALSE' where Feldzuweisungen.feldname='shippingfree' and feldzuweisungen.zieltabelle='s_articles_details';"
                End If
                FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

            Case "ARTIKELKATEGORIE_1"
                If ComboSelFeld.Text.ToUpper.StartsWith("SEL") = False Then
                    MessageBox.Show("Das Selektionsfeld scheint nicht korrekt zu sein - so kann nichts zugewiesen werden!")
                    DialogResult = DialogResult.None
                    Exit Sub
                End If

                SelFeld = Strings.Left(ComboSelFeld.Text, InStr(ComboSelFeld.Text, " -")).Trim
                ' Nested IFs compare the field case-sensitively with Liste, Zweispaltig,
                ' Dreispaltig and Vierspaltig. Any other value, including an empty one, falls back
                ' to Darstellung:Liste.
                SQLCMD = "update Feldzuweisungen set Feldzuweisung='IF(ARTIKELKATEGORIEN." & SelFeld & "=""Liste"",Darstellung:Liste,IF(ARTIKELKATEGORIEN." & SelFeld & "=""Zweispaltig"",Darstellung:Zweispaltig,IF(ARTIKELKATEGORIEN." & SelFeld & "=""Dreispaltig"",Darstellung:Dreispaltig,IF(ARTIKELKATEGORIEN." & SelFeld & "=""Vierspaltig"",Darstellung:Vierspaltig,Darstellung:Liste))))' where Feldzuweisungen.feldname='template' and feldzuweisungen.zieltabelle='s_categories';"
                FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

            Case "ARTIKELKATEGORIE_2"
                If ComboSelFeld.Text.ToUpper.StartsWith("SEL") = False Then
                    MessageBox.Show("Das Selektionsfeld scheint nicht korrekt zu sein - so kann nichts zugewiesen werden!")
                    DialogResult = DialogResult.None
                    Exit Sub
                End If

                SelFeld = Strings.Left(ComboSelFeld.Text, InStr(ComboSelFeld.Text, " -")).Trim
                ' Here the field goes through UPPER$ first, so 'bild' and 'Bild' both give
                ' Darstellung:Bild. Unknown values fall back to Darstellung:Vererbt.
                SQLCMD = "update Feldzuweisungen set Feldzuweisung='IF(UPPER$(ARTIKELKATEGORIEN." & SelFeld & ")=""VERERBT"",Darstellung:vererbt,IF(UPPER$(ARTIKELKATEGORIEN." & SelFeld & ")=""DETAILLIERT"",Darstellung:detailliert,IF(UPPER$(ARTIKELKATEGORIEN." & SelFeld & ")=""WICHTIGE"",Darstellung:Wichtige,IF(upper$(ARTIKELKATEGORIEN." & SelFeld & ")=""BILD"",Darstellung:Bild,IF(upper$(ARTIKELKATEGORIEN." & SelFeld & ")=""LISTE"",Darstellung:LISTE,Darstellung:Vererbt)))))' where Feldzuweisungen.feldname='product_box_layout' and feldzuweisungen.zieltabelle='s_categories';"
                FBExecuteSQLNonQuery(SQLCMD, Nothing, "")


            Case "VORGANG_1"

                If ComboSelFeld.Text.ToUpper.StartsWith("SEL") = False Then
                    MessageBox.Show("Das Selektionsfeld scheint nicht korrekt zu sein - so kann nichts zugewiesen werden!")
                    DialogResult = DialogResult.None
                    Exit Sub
                End If
                SelFeld = Strings.Left(ComboSelFeld.Text, InStr(ComboSelFeld.Text, " -")).Trim

                ' Reads every payment means into the MySQLDataset table 'scorepaymentmeans'. If
                ' that table is missing or empty, the dialog closes with Cancel and nothing is
                ' written.
                SQLCMD = "Select id,name,description from s_core_paymentmeans;"
                MySQLFillDataset("scorepaymentmeans", SpMySQL_Connection.SpMySQLCFG_Invoices, "", SQLCMD, "")

                If (IsNothing(MySQLDataset.Tables("scorepaymentmeans"))) OrElse (MySQLDataset.Tables("scorepaymentmeans").Rows.Count = 0) Then
                    DialogResult = DialogResult.Cancel
                    Exit Sub
                End If

                Zahlarten = ""
                Anzahl = 0
                ' Each row opens one IF. With ids 3 and 7 and descriptions A and B, the text
                ' becomes
                ' IF(sorder.sorder_paymentID=3,''A'',IF(sorder.sorder_paymentID=7,''B'',''unbekannt''))
                ' with line breaks between the parts. The SQL literal turns each '' into ', so the
                ' stored formula uses plain single quotes.
                For Each WertSelFeld In MySQLDataset.Tables("scorepaymentmeans").Rows
                    ' Apostrophes in a description are doubled once so they do not end the SQL
                    ' literal early.
                    Zahlarten = Zahlarten & "IF(sorder.sorder_paymentID=" & WertSelFeld("id").ToString & ",''" & WertSelFeld("description").ToString.Replace("'", "''") & "''," & vbCrLf
                    Anzahl = Anzahl + 1
                Next
                Zahlarten = Zahlarten & "''unbekannt''" & vbCrLf
                Try
                    ' One closing parenthesis per counted row balances the IFs opened above.
                    For CNT = 1 To Anzahl
                        Zahlarten = Zahlarten & ")"
                    Next
                Catch ex As Exception

                End Try

                ' Unlike the Artikel steps, the chosen field is the target: its row with
                ' zieltabelle 'VORGANG' receives the formula. A second statement records
                ' sorder.sorder_paymentID in usedidentifiers and activates the row.
                SQLCMD = "update Feldzuweisungen set Feldzuweisung='" & Zahlarten & "' where Feldzuweisungen.feldname='" & SelFeld & "' and feldzuweisungen.zieltabelle='VORGANG';"
                FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                SQLCMD = "update Feldzuweisungen set usedidentifiers='sorder.sorder_paymentID',inaktiv='FALSE',FeldNoUpdate='False' where Feldzuweisungen.feldname='" & SelFeld & "' and feldzuweisungen.zieltabelle='VORGANG';"
                FBExecuteSQLNonQuery(SQLCMD, Nothing, "")


            Case "VORGANG_2"

                If ComboSelFeld.Text.ToUpper.StartsWith("SEL") = False Then
                    MessageBox.Show("Das Selektionsfeld scheint nicht korrekt zu sein - so kann nichts zugewiesen werden!")
                    DialogResult = DialogResult.None
                    Exit Sub
                End If
                SelFeld = Strings.Left(ComboSelFeld.Text, InStr(ComboSelFeld.Text, " -")).Trim

                ' The chosen VORGANG field is mapped straight to sorder.sorder_transactionID, and
                ' the same identifier is recorded in usedidentifiers.
                Wert = "sorder.sorder_transactionID"
                SQLCMD = "update Feldzuweisungen set Feldzuweisung='" & Wert & "' where Feldzuweisungen.feldname='" & SelFeld & "' and feldzuweisungen.zieltabelle='VORGANG';"
                FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

                SQLCMD = "update Feldzuweisungen set usedidentifiers='sorder.sorder_transactionID',inaktiv='FALSE',FeldNoUpdate='False' where Feldzuweisungen.feldname='" & SelFeld & "' and feldzuweisungen.zieltabelle='VORGANG';"
                FBExecuteSQLNonQuery(SQLCMD, Nothing, "")

            Case Else
                DialogResult = DialogResult.Cancel
        End Select

        ' Reached after any case that did not leave early, closing the dialog as saved.
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Each handler checks its own button and unchecks the rest by hand, then stores its number in
    ''' txtRadOption for CmdWeiterSave_Click. Option 1 disables the combo and the save button, so
    ''' keeping a mapping means leaving with cmdWeiter or cmdAbbruch.
    ''' </summary>
    Private Sub RadButton1_Click(sender As Object, e As EventArgs) Handles radButton1.Click
        radButton1.Checked = True
        radButton2.Checked = False
        radButton3.Checked = False
        radButton4.Checked = False
        txtRadOption.Text = "1"
        ComboSelFeld.Enabled = False
        cmdWeiterSave.Enabled = False
    End Sub

    ''' <summary>
    ''' Enables the combo even in steps where option 2 means clearing or writing a constant.
    ''' CmdWeiterSave_Click ignores the combo in those cases.
    ''' </summary>
    Private Sub RadButton2_Click(sender As Object, e As EventArgs) Handles radButton2.Click
        radButton1.Checked = False
        radButton2.Checked = True
        radButton3.Checked = False
        radButton4.Checked = False
        txtRadOption.Text = "2"
        ComboSelFeld.Enabled = True
        cmdWeiterSave.Enabled = True
    End Sub

    Private Sub RadButton3_Click(sender As Object, e As EventArgs) Handles radButton3.Click
        radButton1.Checked = False
        radButton2.Checked = False
        radButton3.Checked = True
        radButton4.Checked = False
        txtRadOption.Text = "3"
        ComboSelFeld.Enabled = True
        cmdWeiterSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Every step method hides radButton4 and uses its position only to place the label, the combo
    ''' or the number box.
    ''' </summary>
    Private Sub RadButton4_Click(sender As Object, e As EventArgs) Handles radButton4.Click
        radButton1.Checked = False
        radButton2.Checked = False
        radButton3.Checked = False
        radButton4.Checked = True
        txtRadOption.Text = "4"
        ComboSelFeld.Enabled = True
        cmdWeiterSave.Enabled = True
    End Sub
End Class
