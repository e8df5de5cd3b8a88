''' <summary>
''' Lets the user edit one cost entry picked in the main form's grid. On load the form finds the
''' first selected grid row and matches it to an index in the display table by its first four
''' columns. It stores that index in SelTabelleZeile, which every later handler also uses as the row
''' index into TabelleKosten. Fuel entries show mileage and quantity fields, while other entries
''' show a remarks box. The Enter key moves focus between fields. OK writes the values back; a fuel
''' entry with a mileage is removed and reinserted in mileage order.
''' </summary>
Public Class frmEintragAendern

    ''' <summary>
    ''' Row index of the edited entry, used for both TabelleKostenAnzeige and TabelleKosten, so both
    ''' tables must keep the same row order; it stays -1 until Load finds a match.
    ''' </summary>
    Dim SelTabelleZeile As Integer = -1

    Private Sub frmEintragAendern_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer
        Dim SelViewZeile As Integer = -1

        Sprache_Einstellen_EintragAendern()

        ' Only the first selected grid row is taken, so a multiple selection edits just its
        ' topmost row.
        For i = 0 To TabelleKosten.Rows.Count - 1

            ' Bestimmte selektierte Selektiert markieren
            If FormHaupt.grdKosten.IsSelected(i) Then

                SelViewZeile = i

                Exit For
            End If
        Next i

        If SelViewZeile > -1 Then

            For i = 0 To TabelleKosten.Rows.Count - 1

                ' A row matches when its first four columns equal those of the selected view row;
                ' if two rows share all four, the earlier one wins.
                If ViewTabelleKostenAnzeige(SelViewZeile)(0) = TabelleKostenAnzeige.Rows(i)(0) And _
                    ViewTabelleKostenAnzeige(SelViewZeile)(1) = TabelleKostenAnzeige.Rows(i)(1) And _
                    ViewTabelleKostenAnzeige(SelViewZeile)(2) = TabelleKostenAnzeige.Rows(i)(2) And _
                    ViewTabelleKostenAnzeige(SelViewZeile)(3) = TabelleKostenAnzeige.Rows(i)(3) Then

                    SelTabelleZeile = i
                    Exit For
                End If
            Next i
        End If

        ' Must run after SelTabelleZeile is set, because it reads the entry at that index.
        Fenster_Anzeigen()

    End Sub
    Private Sub dtpDatum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpDatum.KeyPress

        If e.KeyChar = ChrW(13) Then

            ' Fuel entries are recognised by either language's category name in column 0; Enter on
            ' the date goes to the mileage for fuel, otherwise to the remarks.
            If TabelleKosten.Rows(SelTabelleZeile)(0) = "Tanken" Or _
               TabelleKosten.Rows(SelTabelleZeile)(0) = "Fuel" Then

                txtKmStand.Focus()

            Else

                txtBemerkungen.Focus()

            End If
        End If
    End Sub

    Private Sub txtKmStand_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKmStand.TextChanged
        Kontr_TextBox_Integer(txtKmStand.Text, txtKmStand.SelectionStart)
    End Sub
    Private Sub txtKmStand_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKmStand.KeyPress

        If e.KeyChar = ChrW(13) Then
            txtKraftstMenge.Focus()
        End If

    End Sub

    Private Sub txtKraftstMenge_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKraftstMenge.TextChanged
        Kontr_TextBox_Zahl(txtKraftstMenge.Text, txtKraftstMenge.SelectionStart)
    End Sub
    Private Sub txtKraftstMenge_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKraftstMenge.KeyPress

        If e.KeyChar = ChrW(13) Then
            txtBetrag.Focus()
        End If

    End Sub

    Private Sub txtBetrag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBetrag.TextChanged
        Kontr_TextBox_Zahl(txtBetrag.Text, txtBetrag.SelectionStart)
    End Sub
    Private Sub txtBetrag_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBetrag.KeyPress

        If e.KeyChar = ChrW(13) Then

           ' Enter in the amount field commits the entry exactly as the OK button does.
           cmdOK_Click(sender, e)

        End If

    End Sub
    Private Sub txtBemerkungen_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBemerkungen.KeyPress

        If e.KeyChar = ChrW(13) Then
            ' Enter in the remarks box moves on to the amount field.
            txtBetrag.Focus()
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        'Neue Kostenart
        Dim NewKostenRow As DataRow
        Dim NewEintrag As Integer = -1
        Dim i As Integer

        ' Without a number as amount nothing is changed and the window stays open.
        If Not IsNumeric(txtBetrag.Text) Then Exit Sub

        ' There are three paths: fuel with a mileage is rebuilt and re-sorted, fuel without a
        ' mileage is updated in place, and any other category is updated in place.
        If TabelleKosten.Rows(SelTabelleZeile)(0) = "Tanken" Or _
          TabelleKosten.Rows(SelTabelleZeile)(0) = "Fuel" Then

            If txtKmStand.Text <> "" Then


                '-------------Kostenart  eintragen-----------------------

                NewKostenRow = TabelleKosten.NewRow
                ' Category and currency come from the labels filled in Fenster_Anzeigen, so they
                ' keep their old values.
                NewKostenRow(0) = lblKostenart.Text
                NewKostenRow(1) = CStr(dtpDatum.Value)
                NewKostenRow(2) = txtKmStand.Text
                NewKostenRow(3) = txtKraftstMenge.Text
                ' For example, 12.5 is stored as "12.50", with the culture's decimal separator.
                NewKostenRow(4) = Format(CSng(txtBetrag.Text), "0.00")
                NewKostenRow(5) = lblWaehr.Text

                ' Eingabezeile löschen
                TabelleKosten.Rows.Remove(TabelleKosten.Rows(SelTabelleZeile))

                NewEintrag = -1
                If TabelleKosten.Rows.Count > 0 Then
                    ' The old row has already been removed, so these indices refer to the
                    ' shortened table. Non-fuel rows and fuel rows with empty mileage are skipped.
                    ' The new row goes before the first fuel row with a larger mileage; for
                    ' example, with fuel mileages 1000, 2000 and 3000 and a new 2500, it lands at
                    ' the index of 3000.
                    For i = 0 To TabelleKosten.Rows.Count - 1

                        If TabelleKosten.Rows(i)(0) = "Tanken" Or _
                           TabelleKosten.Rows(i)(0) = "Fuel" Then

                            If TabelleKosten.Rows(i)(2) <> "" Then

                                ' Both mileages are converted with CSng, so they are compared as
                                ' numbers rather than as text.
                                If CSng(NewKostenRow(2)) < CSng(TabelleKosten.Rows(i)(2)) Then
                                    NewEintrag = i
                                    Exit For
                                End If
                            End If
                        End If
                    Next i

                    ' If no fuel row has a larger mileage, the entry is appended at the end.
                    If NewEintrag > -1 Then
                        TabelleKosten.Rows.InsertAt(NewKostenRow, NewEintrag)
                    Else
                        TabelleKosten.Rows.Add(NewKostenRow)
                    End If
                Else
                    TabelleKosten.Rows.Add(NewKostenRow)
                End If

            Else

                ' Keine Kostenart
                TabelleKosten.Rows(SelTabelleZeile)(1) = CStr(dtpDatum.Value)
                ' Without a mileage the row keeps its position, and its category and currency are
                ' not touched.
                TabelleKosten.Rows(SelTabelleZeile)(2) = txtKmStand.Text
                TabelleKosten.Rows(SelTabelleZeile)(3) = txtKraftstMenge.Text
                TabelleKosten.Rows(SelTabelleZeile)(4) = Format(CSng(txtBetrag.Text), "0.00")

            End If
        Else

            ' For other categories the remarks are stored in column 2, where fuel entries hold the
            ' mileage; column 3 is left unchanged.
            TabelleKosten.Rows(SelTabelleZeile)(1) = CStr(dtpDatum.Value)
            TabelleKosten.Rows(SelTabelleZeile)(2) = txtBemerkungen.Text
            TabelleKosten.Rows(SelTabelleZeile)(4) = Format(CSng(txtBetrag.Text), "0.00")

        End If

        ' The form closes only after one of the write paths has run; a non-numeric amount left it
        ' open earlier.
        Me.Close()
    End Sub

    Private Sub Sprache_Einstellen_EintragAendern()

        ' Any language setting other than "English" falls back to the German texts.
        Select Case Optionen.Sprache

            Case "Deutsch"

                Me.Text = "Eintrag ändern"


                lblBezKostenArt.Text = "Kostenart"
                lblDatum.Text = "Datum"
                lblBetrag.Text = "Betrag"

            Case "English"

                Me.Text = "Change entry"


                lblBezKostenArt.Text = "Category"
                lblDatum.Text = "Date"
                lblBetrag.Text = "Price"


            Case Else

                Me.Text = "Eintrag ändern"


                lblBezKostenArt.Text = "Kostenart"
                lblDatum.Text = "Datum"
                lblBetrag.Text = "Betrag"

        End Select

    End Sub

    Private Sub Fenster_Anzeigen()

        Dim ex As Exception

        ' The category and date are read from the display table, while all other fields come from
        ' TabelleKosten at the same index.
        lblKostenart.Text = CStr(TabelleKostenAnzeige.Rows(SelTabelleZeile)(0))

        Try
            ' Datum in Datumsformat umwandeln
            dtpDatum.Value = CDate(TabelleKostenAnzeige.Rows(SelTabelleZeile)(1))
        Catch ex
            ' A date text that CDate cannot convert falls back to today's date instead of failing.
            dtpDatum.Value = Today
        End Try

        If TabelleKosten.Rows(SelTabelleZeile)(0) = "Tanken" Or _
           TabelleKosten.Rows(SelTabelleZeile)(0) = "Fuel" Then

            Select Case Optionen.Sprache

                Case "Deutsch"

                    lblBem_1.Text = "Km Stand"
                    lblBem_2.Text = "Menge [l]"

                Case "English"

                    lblBem_1.Text = "Mileage"
                    lblBem_2.Text = "Amount [l]"

                Case Else

                    lblBem_1.Text = "Km Stand"
                    lblBem_2.Text = "Menge [l]"

            End Select

            txtKmStand.Visible = True
            txtKraftstMenge.Visible = True
            lblBem_2.Visible = True

            txtBemerkungen.Visible = False

            txtKmStand.Text = CStr(TabelleKosten.Rows(SelTabelleZeile)(2))
            txtKraftstMenge.Text = CStr(TabelleKosten.Rows(SelTabelleZeile)(3))

        Else

            Select Case Optionen.Sprache

                Case "Deutsch"

                    lblBem_1.Text = "Bemerkungen"

                Case "English"

                    lblBem_1.Text = "Remarks"

                Case Else

                    lblBem_1.Text = "Bemerkungen"

            End Select

            txtKmStand.Visible = False
            txtKraftstMenge.Visible = False
            lblBem_2.Visible = False

            ' The remarks box takes over the hidden mileage box's position and is made taller to
            ' use the space freed by the quantity field.
            txtBemerkungen.Left = txtKmStand.Left
            txtBemerkungen.Top = txtKmStand.Top
            txtBemerkungen.Height = 56

            txtBemerkungen.Visible = True
            txtBemerkungen.Text = CStr(TabelleKosten.Rows(SelTabelleZeile)(2))

        End If

        ' Amount and currency are shown for every category; the currency label is only written
        ' back by the fuel path with a mileage.
        txtBetrag.Text = CStr(TabelleKosten.Rows(SelTabelleZeile)(4))
        lblWaehr.Text = CStr(TabelleKosten.Rows(SelTabelleZeile)(5))


    End Sub


End Class
