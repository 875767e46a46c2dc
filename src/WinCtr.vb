Imports OmniaIS

''' <summary>
''' Owner-draw routines and small helpers for the pile foundation lists and grids. Every *_drawitem
''' routine paints one tall entry with the same layout: a preview image or symbol, a large
''' semi-transparent code drawn as an outlined path, a name strip along the bottom, and a usage dot
''' in the top-left corner.
''' </summary>
Module WinCtr

    ''' <summary>customdraw del ComboBox delle sezioni</summary>
    ''' <remarks></remarks>
    Friend Sub sez_drawitem(ByVal db As DBPalificate, ByVal sender As Object, ByVal e As DrawItemEventArgs)

        'base Indirizzo sezione
        Dim fd As Font
        Dim fl As Brush
        Dim fld As SolidBrush
        Dim pn As Pen
        Dim gr As Drawing.Graphics
        Dim gp As System.Drawing.Drawing2D.GraphicsPath
        Dim im As Image

        'inizializzazione
        Dim i As Integer = e.Index       'indice != SecEl
        Dim s As String
        gr = e.Graphics
        Dim r As RectangleF
        Dim rc As Rectangle = e.Bounds
        im = Nothing

        'empty combo
        If (i < 0) Then Exit Sub
        ' NoWrap keeps each text on one line. EllipsisPath trims long text by replacing its middle
        ' with an ellipsis, so the start and the end of a name stay visible.
        Dim sf As New StringFormat(StringFormatFlags.NoWrap)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        sf.Trimming = StringTrimming.EllipsisPath


        'brush per background
        fl = New SolidBrush(Color.LightGray)
        fl.Dispose()

        ' The background follows the selection state. SystemBrushes are shared system objects and
        ' must not be disposed.
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.FillRectangle(SystemBrushes.Highlight, rc)
        Else
            gr.FillRectangle(SystemBrushes.Window, rc)
        End If

        'aggiusta rettangolo interno
        rc.Y += 2
        rc.Height -= 4

        'rettangolo l'immagine
        r = New RectangleF(rc.X, rc.Y, rc.Width, rc.Height - 15)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            ' The current highlight or window colour is passed as the image background, so the
            ' preview blends with the selected or unselected row fill painted above.
            im = img_prop_sezione(db, i, True, False, False, Math.Min(rc.Width, rc.Height - 15), SystemColors.Highlight)
        Else
            im = img_prop_sezione(db, i, True, False, False, Math.Min(rc.Width, rc.Height - 15), SystemColors.Window)
        End If

        Call ImmagineCentrataMm(gr, im, r)
        im.Dispose()

        'a. SERIE *******************************

        '2. puntovert
        'rettangolo per serie
        r = New RectangleF(rc.X, rc.Y + 15, rc.Width, rc.Height - 30)

        'brush per font per serie
        fd = New Drawing.Font(e.Font.FontFamily.Name, 80, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        'path x scrivere siglia
        s = db.se3_sigla_sezione_(i)
        ' The code is turned into a path so that it can be outlined and filled with a separate
        ' alpha. It is not drawn with DrawString.
        gp = PathDaString(s, gr, r, fd, sf)

        'penna e brush per disegnare
        fld = New Drawing.SolidBrush(AssegnaAlpha(g_dp.ParGlo(0).ParColor(1), Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)))
        pn = New Drawing.Pen(AssegnaAlpha(System.Drawing.Color.Black, Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)), 2)

        'scrive la sigla
        gr.DrawPath(pn, gp)
        gr.FillPath(fld, gp)

        'distrugge l'oggetto grafico
        gp.Dispose()
        pn.Dispose()
        fld.Dispose()
        fd.Dispose()

        '3. nome
        'rettangolo per serie
        r = New RectangleF(rc.X, rc.Y + rc.Height - 15, rc.Width, 15)

        'brush per font per serie
        fd = New Drawing.Font(e.Font.FontFamily.Name, 12, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        'nome
        s = db.se3_nome_sezione_(i, False, True)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.DrawString(s, fd, SystemBrushes.HighlightText, r, sf)
        Else
            gr.DrawString(s, fd, SystemBrushes.WindowText, r, sf)
        End If

        'distrugge l'oggetto grafico
        fd.Dispose()

        'cerchiello serie areadocviewer
        r = New RectangleF(rc.X, rc.Y, 10, 10)
        ' The dot is yellow when the section is used, and light grey when it is not. The black
        ' outline is drawn afterwards in both cases.
        If (g_db.tg3_sezione_utilizzata_(i, False) OrElse g_db.eo3_sezione_utilizzata_(i)) Then
            gr.FillEllipse(Brushes.Yellow, r)
        Else
            gr.FillEllipse(Brushes.LightGray, r)
        End If

        ' The outline is drawn over the fill so that both colours keep the same black rim.
        gr.DrawEllipse(Pens.Black, r)

    End Sub

    ''' <summary>customdraw del ComboBox dei tipi di palo.</summary>
    ''' <remarks></remarks>
    Friend Sub tpa_drawitem(ByVal db As DBPalificate, ByVal sender As Object, ByVal e As DrawItemEventArgs)

        'base Indirizzo sezione
        Dim fd As Font
        Dim fl As Brush
        Dim fld As SolidBrush
        Dim pn As Pen
        Dim gr As Drawing.Graphics
        Dim gp As System.Drawing.Drawing2D.GraphicsPath
        Dim im As Image


        'inizializzazione
        Dim i As Integer = e.Index       'indice != SecEl
        Dim s As String
        gr = e.Graphics
        Dim r As RectangleF
        Dim rc As Rectangle = e.Bounds
        im = Nothing

        'empty combo
        If (i < 0) Then Exit Sub

        'indici
        Dim ti As TipoPalo = TipoPalo.Nessuno
        Dim ii As Integer = 0
        ' Splits the flat combo index i into a pile type ti and an index ii within that type, both
        ' returned by reference. Every later lookup in this routine uses (ti, ii), never i.
        db.tp3_indice_parziale(i, ti, ii)

        'esce se il palo è nessuno
        If (ti = TipoPalo.Nessuno) Then Exit Sub

        Dim sf As New StringFormat(StringFormatFlags.NoWrap)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        sf.Trimming = StringTrimming.EllipsisPath


        'brush per background
        fl = New SolidBrush(Color.LightGray)
        fl.Dispose()

        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.FillRectangle(SystemBrushes.Highlight, rc)
        Else
            gr.FillRectangle(SystemBrushes.Window, rc)
        End If

        'aggiusta rettangolo interno
        rc.Y += 2
        rc.Height -= 4

        'rettangolo l'immagine
        r = New RectangleF(rc.X, rc.Y, rc.Width, rc.Height - 15)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            im = img_prop_tipopalo(db, ti, ii, False, False, Math.Min(rc.Width, rc.Height - 15), SystemColors.Highlight)
        Else
            im = img_prop_tipopalo(db, ti, ii, False, False, Math.Min(rc.Width, rc.Height - 15), SystemColors.Window)
        End If

        Call ImmagineCentrataMm(gr, im, r)
        im.Dispose()


        'a. SIGLA *******************************

        'rettangolo per serie
        r = New RectangleF(rc.X, rc.Y + 15, rc.Width, rc.Height - 30)

        'brush per font per serie
        fd = New Drawing.Font(e.Font.FontFamily.Name, 60, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        'path x scrivere siglia
        s = db.tp3_sigla_palo_(ti, ii)
        gp = PathDaString(s, gr, r, fd, sf)

        'penna e brush per disegnare
        fld = New Drawing.SolidBrush(AssegnaAlpha(g_dp.ParGlo(0).ParColor(1), Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)))
        pn = New Drawing.Pen(AssegnaAlpha(System.Drawing.Color.Black, Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)), 2)

        'scrive la sigla
        gr.DrawPath(pn, gp)
        gr.FillPath(fld, gp)

        'distrugge l'oggetto grafico
        gp.Dispose()
        pn.Dispose()
        fld.Dispose()
        fd.Dispose()

        '3. nome
        'rettangolo per serie
        r = New RectangleF(rc.X, rc.Y + rc.Height - 15, rc.Width, 15)

        'brush per font per serie
        fd = New Drawing.Font(e.Font.FontFamily.Name, 12, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's
        s = db.tp3_nome_palo_(ti, ii, False, True)
        ' Falls back to the other name form when the first one is empty, so the bottom strip never
        ' shows a blank name.
        If (String.IsNullOrEmpty(s)) Then
            s = db.tp3_nome_palo_(ti, ii, True, False)
        End If

        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.DrawString(s, fd, SystemBrushes.HighlightText, r, sf)
        Else
            gr.DrawString(s, fd, SystemBrushes.WindowText, r, sf)
        End If

        fd.Dispose()

        'cerchiello pali areadocviewer
        r = New RectangleF(rc.X, rc.Y, 10, 10)
        ' The dot turns yellow when at least one pile in the model uses this pile type.
        If (db.pm3_tipopalo_utilizzato_(ti, ii)) Then
            gr.FillEllipse(Brushes.Yellow, r)
        Else
            gr.FillEllipse(Brushes.LightGray, r)
        End If

        gr.DrawEllipse(Pens.Black, r)

        'in fondo a destra vengono scritti eventuali paloinmodel con quel tipo.
        r = New RectangleF(rc.X + 12, rc.Y, rc.Width - 12, 12)
        ' This 10 px bold font is used only for the usage list and is disposed at the end of the
        ' routine.
        fd = New Drawing.Font(e.Font.FontFamily.Name, 10, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        '
        Dim d() As Integer = db.pm3_lista_pm_da_tipopalo_(ti, ii)
        If (d.Length > 0) Then
            For k As Integer = 0 To d.Length - 1
                d(k) += 1
            Next

            ' The numbers are joined by StringaDaElencoInteriOrdinato using "," and "÷" as
            ' separators and wrapped in square brackets. An empty list never reaches this call; it
            ' shows "[Non in uso]" instead.
            s = "[" & StringaDaElencoInteriOrdinato(d, ",", "÷", False) & "]"
        Else
            s = "[Non in uso]"
        End If
        gr.DrawString(s, fd, Brushes.LightGray, r, sf)

        'distrugge l'oggetto grafico
        fd.Dispose()
    End Sub

    ''' <summary>customdraw del ComboBox delle terreni da eo1 (stess codice di tte_drawitem in baseindirizzo!!!)</summary>
    ''' <remarks></remarks>
    Friend Sub tte_drawitem(ByVal db As DBPalificate, ByVal sender As Object, ByVal e As DrawItemEventArgs)

        'base Indirizzo sezione
        Dim fd As Font
        Dim fl As Brush
        Dim fld As SolidBrush
        Dim pn As Pen
        Dim gr As Drawing.Graphics
        Dim gp As System.Drawing.Drawing2D.GraphicsPath
        Dim im As Image

        'inizializzazione
        Dim i As Integer = e.Index       'indice != SecEl
        Dim s As String
        gr = e.Graphics
        Dim r As RectangleF
        Dim rc As Rectangle = e.Bounds
        im = Nothing

        'empty combo
        If (i < 0) Then Exit Sub
        Dim sf As New StringFormat(StringFormatFlags.NoWrap)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        sf.Trimming = StringTrimming.EllipsisPath


        'brush per background
        fl = New SolidBrush(Color.LightGray)

        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.FillRectangle(SystemBrushes.Highlight, rc)
        Else
            gr.FillRectangle(SystemBrushes.Window, rc)
        End If

        'aggiusta rettangolo interno
        rc.Y += 2
        rc.Height -= 4

        fl.Dispose()
        'colore di background
        fl = New SolidBrush(Disegni.ColoreTerreno(db, i))
        ' The solid soil colour goes first. The texture or hatch painted next covers the same
        ' rectangle, so any transparent parts of the texture show this colour.
        gr.FillRectangle(fl, rc.X + 5, rc.Y + 5, rc.Width - 10, rc.Height - 15 - 10)
        fl.Dispose()

        'immagine dello sfondo
        im = Disegni.ImmagineTerreno(db, i)
        ' When the soil has no image, a red diagonal-cross hatch is drawn instead, so a soil
        ' without a texture stays visible in the list.
        If (Not im Is Nothing) Then
            fl = New System.Drawing.TextureBrush(im, Drawing.Drawing2D.WrapMode.Tile)
        Else
            fl = New Drawing.Drawing2D.HatchBrush(Drawing.Drawing2D.HatchStyle.DiagonalCross, Color.Red)
        End If
        gr.FillRectangle(fl, rc.X + 5, rc.Y + 5, rc.Width - 10, rc.Height - 15 - 10)
        ' This brush wraps the soil image. It is disposed here, and the image in im is not touched
        ' by this routine after that.
        fl.Dispose()


        'a. SERIE *******************************

        '2. puntovert
        'rettangolo per serie
        r = New RectangleF(rc.X, rc.Y + 15, rc.Width, rc.Height - 30)

        'brush per font per serie
        fd = New Drawing.Font(e.Font.FontFamily.Name, 80, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        'path x scrivere siglia
        s = db.tt3_sigla_terreno_(i)
        gp = PathDaString(s, gr, r, fd, sf)

        'penna e brush per disegnare
        fld = New Drawing.SolidBrush(AssegnaAlpha(g_dp.ParGlo(0).ParColor(1), Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)))
        pn = New Drawing.Pen(AssegnaAlpha(System.Drawing.Color.Black, Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)), 2)

        'scrive la sigla
        gr.DrawPath(pn, gp)
        gr.FillPath(fld, gp)

        'distrugge l'oggetto grafico
        gp.Dispose()
        pn.Dispose()
        fld.Dispose()
        fd.Dispose()

        '3. nome
        'rettangolo per serie
        r = New RectangleF(rc.X, rc.Y + rc.Height - 15, rc.Width, 15)

        'brush per font per serie
        fd = New Drawing.Font(e.Font.FontFamily.Name, 12, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's
        s = db.tt2_nome(i)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.DrawString(s, fd, SystemBrushes.HighlightText, r, sf)
        Else
            gr.DrawString(s, fd, SystemBrushes.WindowText, r, sf)
        End If

        'distrugge l'oggetto grafico
        fd.Dispose()

        'cerchiello serie areadocviewer
        r = New RectangleF(rc.X, rc.Y, 10, 10)
        ' The dot shows whether the soil type appears in any soil profile.
        If (db.st3_tipoterreno_utilizzato_(i, False)) Then
            gr.FillEllipse(Brushes.Yellow, r)
        Else
            gr.FillEllipse(Brushes.LightGray, r)
        End If

        gr.DrawEllipse(Pens.Black, r)


    End Sub

    ''' <summary>customdraw del ComboBox delle stratigrafie</summary>
    ''' <remarks></remarks>
    Friend Sub str_drawitem(ByVal db As DBPalificate, ByVal sender As Object, ByVal e As DrawItemEventArgs)

        'base Indirizzo sezione
        Dim fd As Font
        Dim fl As Brush
        Dim fld As SolidBrush
        Dim pn As Pen
        Dim gr As Drawing.Graphics
        Dim gp As System.Drawing.Drawing2D.GraphicsPath
        Dim im As Image

        'inizializzazione
        Dim i As Integer = e.Index       'indice != SecEl
        Dim id() As Integer
        Dim s As String
        gr = e.Graphics
        Dim r As RectangleF
        Dim rc As Rectangle = e.Bounds
        im = Nothing

        'empty combo
        If (i < 0) Then Exit Sub
        Dim sf As New StringFormat(StringFormatFlags.NoWrap)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        sf.Trimming = StringTrimming.EllipsisPath


        'brush per background
        fl = New SolidBrush(Color.LightGray)
        fl.Dispose()

        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.FillRectangle(SystemBrushes.Highlight, rc)
        Else
            gr.FillRectangle(SystemBrushes.Window, rc)
        End If

        'aggiusta rettangolo interno
        rc.Y += 2
        rc.Height -= 4

        'rettangolo l'immagine
        r = New RectangleF(rc.X, rc.Y, rc.Width, rc.Height - 15)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            im = img_prop_stratigrafia(db, i, False, False, Math.Min(rc.Width, rc.Height - 15), SystemColors.Highlight)
        Else
            im = img_prop_stratigrafia(db, i, False, False, Math.Min(rc.Width, rc.Height - 15), SystemColors.Window)
        End If

        Call ImmagineCentrataMm(gr, im, r)
        im.Dispose()


        'a. SIGLA *******************************

        '2. 
        'rettangolo per serie
        r = New RectangleF(rc.X, rc.Y + 15, rc.Width, rc.Height - 30)

        'brush per font per serie
        fd = New Drawing.Font(e.Font.FontFamily.Name, 60, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's
        s = db.st3_sigla_stratigrafia_(i)
        gp = PathDaString(s, gr, r, fd, sf)

        'penna e brush per disegnare
        fld = New Drawing.SolidBrush(AssegnaAlpha(g_dp.ParGlo(0).ParColor(1), Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)))
        pn = New Drawing.Pen(AssegnaAlpha(System.Drawing.Color.Black, Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)), 2)

        'scrive la sigla
        gr.DrawPath(pn, gp)
        gr.FillPath(fld, gp)

        'distrugge l'oggetto grafico
        gp.Dispose()
        pn.Dispose()
        fld.Dispose()
        fd.Dispose()

        '3.
        'rettangolo 
        r = New RectangleF(rc.X, rc.Y + rc.Height - 15, rc.Width, 15)

        'brush per font 
        fd = New Drawing.Font(e.Font.FontFamily.Name, 12, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's
        s = db.st3_nome_stratigrafia_(i, False, True)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.DrawString(s, fd, SystemBrushes.HighlightText, r, sf)
        Else
            gr.DrawString(s, fd, SystemBrushes.WindowText, r, sf)
        End If

        'distrugge l'oggetto grafico
        fd.Dispose()

        'cerchiello 
        r = New RectangleF(rc.X, rc.Y, 10, 10)
        ' The dot turns yellow when a pile in the model uses this soil profile.
        If (db.pm3_stratigrafia_utilizzata_(i)) Then
            gr.FillEllipse(Brushes.Yellow, r)
        Else
            gr.FillEllipse(Brushes.LightGray, r)
        End If

        gr.DrawEllipse(Pens.Black, r)

        'in fondo a destra vengono scritti eventuali paloinmodel con quel tipo.
        r = New RectangleF(rc.X + 12, rc.Y, rc.Width - 12, 12)
        fd = New Drawing.Font(e.Font.FontFamily.Name, 10, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        '
        id = db.pm3_lista_pm_da_stratigrafia_(i)
        If (id.Length > 0) Then
            For k As Integer = 0 To id.Length - 1
                id(k) += 1
            Next

            s = "[" & StringaDaElencoInteriOrdinato(id, ",", "÷", False) & "]"
        Else
            s = "[Non in uso]"
        End If
        gr.DrawString(s, fd, Brushes.LightGray, r, sf)

        'distrugge l'oggetto grafico
        fd.Dispose()
    End Sub

    ''' <summary>customdraw del ComboBox delle provaspt</summary>
    ''' <remarks></remarks>
    Friend Sub pse_drawitem(ByVal db As DBPalificate, ByVal sender As Object, ByVal e As DrawItemEventArgs)

        'base Indirizzo provaspt
        Dim fd As Font
        Dim fl As Brush
        Dim fld As SolidBrush
        Dim pn As Pen
        Dim gr As Drawing.Graphics
        Dim gp As System.Drawing.Drawing2D.GraphicsPath
        Dim im As Image

        'inizializzazione
        Dim i As Integer = e.Index       'indice != SecEl
        Dim id() As Integer
        Dim s As String
        gr = e.Graphics
        Dim r As RectangleF
        Dim rc As Rectangle = e.Bounds
        im = Nothing

        'empty combo
        If (i < 0) Then Exit Sub
        Dim sf As New StringFormat(StringFormatFlags.NoWrap)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        sf.Trimming = StringTrimming.EllipsisPath


        'brush per background
        fl = New SolidBrush(Color.LightGray)
        fl.Dispose()

        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.FillRectangle(SystemBrushes.Highlight, rc)
        Else
            gr.FillRectangle(SystemBrushes.Window, rc)
        End If

        'aggiusta rettangolo interno
        rc.Y += 2
        rc.Height -= 4

        'rettangolo l'immagine
        r = New RectangleF(rc.X, rc.Y, rc.Width, rc.Height - 15)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            ' The preview is built at scale 1.0 and sized to fit the square preview area.
            im = img_prop_provaspt(db, i, False, 1.0#, Math.Min(rc.Width, rc.Height - 15), SystemColors.Highlight)
        Else
            im = img_prop_provaspt(db, i, False, 1.0#, Math.Min(rc.Width, rc.Height - 15), SystemColors.Window)
        End If

        Call ImmagineCentrataMm(gr, im, r)
        im.Dispose()


        'a. SIGLA *******************************

        '2. 
        'rettangolo per serie
        r = New RectangleF(rc.X, rc.Y + 15, rc.Width, rc.Height - 30)

        'brush per font per serie
        fd = New Drawing.Font(e.Font.FontFamily.Name, 60, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's
        s = db.ps3_sigla_prova_(i)
        gp = PathDaString(s, gr, r, fd, sf)

        'penna e brush per disegnare
        fld = New Drawing.SolidBrush(AssegnaAlpha(g_dp.ParGlo(0).ParColor(1), Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)))
        pn = New Drawing.Pen(AssegnaAlpha(System.Drawing.Color.Black, Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)), 2)

        'scrive la sigla
        gr.DrawPath(pn, gp)
        gr.FillPath(fld, gp)

        'distrugge l'oggetto grafico
        gp.Dispose()
        pn.Dispose()
        fld.Dispose()
        fd.Dispose()

        '3.
        'rettangolo 
        r = New RectangleF(rc.X, rc.Y + rc.Height - 15, rc.Width, 15)

        'brush per font 
        fd = New Drawing.Font(e.Font.FontFamily.Name, 12, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's
        s = db.ps3_nome_prova_(i, False, True)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.DrawString(s, fd, SystemBrushes.HighlightText, r, sf)
        Else
            gr.DrawString(s, fd, SystemBrushes.WindowText, r, sf)
        End If

        'distrugge l'oggetto grafico
        fd.Dispose()

        'cerchiello pali areadocviewer
        r = New RectangleF(rc.X, rc.Y, 10, 10)
        ' The dot turns yellow when a pile in the model uses this SPT test.
        If (db.pm3_provaspt_utilizzata_(i)) Then
            gr.FillEllipse(Brushes.Yellow, r)
        Else
            gr.FillEllipse(Brushes.LightGray, r)
        End If

        gr.DrawEllipse(Pens.Black, r)

        'in fondo a destra vengono scritti eventuali paloinmodel con quel tipo.
        r = New RectangleF(rc.X + 12, rc.Y, rc.Width - 12, 12)
        fd = New Drawing.Font(e.Font.FontFamily.Name, 10, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        '
        id = db.pm3_lista_pm_da_provaspt_(i)
        If (id.Length > 0) Then
            For k As Integer = 0 To id.Length - 1
                id(k) += 1
            Next

            s = "[" & StringaDaElencoInteriOrdinato(id, ",", "÷", False) & "]"
        Else
            s = "[Non in uso]"
        End If
        gr.DrawString(s, fd, Brushes.LightGray, r, sf)

        'distrugge l'oggetto grafico
        fd.Dispose()
    End Sub

    ''' <summary>customdraw del ComboBox delle provacpt</summary>
    ''' <remarks></remarks>
    Friend Sub pce_drawitem(ByVal db As DBPalificate, ByVal sender As Object, ByVal e As DrawItemEventArgs)

        'base Indirizzo provacpt
        Dim fd As Font
        Dim fl As Brush
        Dim fld As SolidBrush
        Dim pn As Pen
        Dim gr As Drawing.Graphics
        Dim gp As System.Drawing.Drawing2D.GraphicsPath
        Dim im As Image

        'inizializzazione
        Dim i As Integer = e.Index       'indice != SecEl
        Dim id() As Integer
        Dim s As String
        gr = e.Graphics
        Dim r As RectangleF
        Dim rc As Rectangle = e.Bounds
        im = Nothing

        'empty combo
        If (i < 0) Then Exit Sub
        Dim sf As New StringFormat(StringFormatFlags.NoWrap)
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        sf.Trimming = StringTrimming.EllipsisPath


        'brush per background
        fl = New SolidBrush(Color.LightGray)
        fl.Dispose()

        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.FillRectangle(SystemBrushes.Highlight, rc)
        Else
            gr.FillRectangle(SystemBrushes.Window, rc)
        End If

        'aggiusta rettangolo interno
        rc.Y += 2
        rc.Height -= 4

        'rettangolo l'immagine
        r = New RectangleF(rc.X, rc.Y, rc.Width, rc.Height - 15)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            ' The preview is built at scale 1.0 and sized to fit the square preview area.
            im = img_prop_provacpt(db, i, False, 1.0#, Math.Min(rc.Width, rc.Height - 15), SystemColors.Highlight)
        Else
            im = img_prop_provacpt(db, i, False, 1.0#, Math.Min(rc.Width, rc.Height - 15), SystemColors.Window)
        End If

        Call ImmagineCentrataMm(gr, im, r)
        im.Dispose()


        'a. SIGLA *******************************

        '2. 
        'rettangolo per serie
        r = New RectangleF(rc.X, rc.Y + 15, rc.Width, rc.Height - 30)

        'brush per font per serie
        fd = New Drawing.Font(e.Font.FontFamily.Name, 60, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's
        s = db.pc3_sigla_prova_(i)
        gp = PathDaString(s, gr, r, fd, sf)

        'penna e brush per disegnare
        fld = New Drawing.SolidBrush(AssegnaAlpha(g_dp.ParGlo(0).ParColor(1), Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)))
        pn = New Drawing.Pen(AssegnaAlpha(System.Drawing.Color.Black, Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)), 2)

        'scrive la sigla
        gr.DrawPath(pn, gp)
        gr.FillPath(fld, gp)

        'distrugge l'oggetto grafico
        gp.Dispose()
        pn.Dispose()
        fld.Dispose()
        fd.Dispose()

        '3.
        'rettangolo 
        r = New RectangleF(rc.X, rc.Y + rc.Height - 15, rc.Width, 15)

        'brush per font 
        fd = New Drawing.Font(e.Font.FontFamily.Name, 12, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's
        s = db.pc3_nome_prova_(i, False, True)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.DrawString(s, fd, SystemBrushes.HighlightText, r, sf)
        Else
            gr.DrawString(s, fd, SystemBrushes.WindowText, r, sf)
        End If

        'distrugge l'oggetto grafico
        fd.Dispose()

        'cerchiello pali areadocviewer
        r = New RectangleF(rc.X, rc.Y, 10, 10)
        ' The dot turns yellow when a pile in the model uses this CPT test.
        If (db.pm3_provacpt_utilizzata_(i)) Then
            gr.FillEllipse(Brushes.Yellow, r)
        Else
            gr.FillEllipse(Brushes.LightGray, r)
        End If

        gr.DrawEllipse(Pens.Black, r)

        'in fondo a destra vengono scritti eventuali paloinmodel con quel tipo.
        r = New RectangleF(rc.X + 12, rc.Y, rc.Width - 12, 12)
        fd = New Drawing.Font(e.Font.FontFamily.Name, 10, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        '
        id = db.pm3_lista_pm_da_provacpt_(i)
        If (id.Length > 0) Then
            For k As Integer = 0 To id.Length - 1
                id(k) += 1
            Next

            s = "[" & StringaDaElencoInteriOrdinato(id, ",", "÷", False) & "]"
        Else
            s = "[Non in uso]"
        End If
        gr.DrawString(s, fd, Brushes.LightGray, r, sf)

        'distrugge l'oggetto grafico
        fd.Dispose()
    End Sub

    ''' <summary>customdraw del ComboBox delle schede di qb1,qb2,qb3,qb4,qb5 (stess codice di sqs_drawitem !!!)</summary>
    ''' <remarks></remarks>
    Friend Sub sqb_drawitem(ByVal db As DBPalificate, ByVal sender As Object, ByVal e As DrawItemEventArgs)

        'base Indirizzo sezione
        Dim fd As Font
        Dim fl As Brush
        Dim fld As SolidBrush
        Dim pn As Pen
        Dim gr As Drawing.Graphics
        Dim gp As System.Drawing.Drawing2D.GraphicsPath
        Dim im As Image

        'inizializzazione
        Dim i As Integer = e.Index       'indice != SecEl
        Dim id() As Integer
        Dim s As String
        gr = e.Graphics
        Dim r As RectangleF
        Dim rc As Rectangle = e.Bounds
        im = Nothing

        'empty combo
        If (i < 0) Then Exit Sub
        ' No NoWrap flag is set at first, so the descriptive name drawn next may wrap over several
        ' lines inside r.
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        sf.Trimming = StringTrimming.EllipsisPath


        'brush per background
        fl = New SolidBrush(Color.LightGray)
        fl.Dispose()

        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.FillRectangle(SystemBrushes.Highlight, rc)
        Else
            gr.FillRectangle(SystemBrushes.Window, rc)
        End If

        'aggiusta rettangolo interno
        rc.Y += 2
        rc.Height -= 4

        'a. SENza SIGLA *************************
        '2. 
        'rettangolo per serie
        r = New RectangleF(rc.X, rc.Y + 15, rc.Width, rc.Height - 30)

        'brush per font per serie
        fd = New Drawing.Font(e.Font.FontFamily.Name, 12, Drawing.FontStyle.Regular, GraphicsUnit.Pixel)

        's
        s = db.qb3_nome_scheda_(i, False, True)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.DrawString(s, fd, SystemBrushes.HighlightText, r, sf)
        Else
            gr.DrawString(s, fd, SystemBrushes.WindowText, r, sf)
        End If

        'distrugge l'oggetto grafico
        fd.Dispose()

        '2. CON SIGLa
        'rettangolo per serie
        sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.NoWrap  'in questo modo il nome scheda è sottoalla sigla
        fd = New Drawing.Font(e.Font.FontFamily.Name, 80, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's
        s = db.qb3_sigla_scheda_(i)
        gp = PathDaString(s, gr, r, fd, sf)

        'penna e brush per disegnare
        fld = New Drawing.SolidBrush(AssegnaAlpha(g_dp.ParGlo(0).ParColor(1), Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)))
        pn = New Drawing.Pen(AssegnaAlpha(System.Drawing.Color.Black, Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)), 2)

        'scrive la sigla
        gr.DrawPath(pn, gp)
        gr.FillPath(fld, gp)

        'distrugge l'oggetto grafico
        gp.Dispose()
        pn.Dispose()
        fld.Dispose()
        fd.Dispose()

        '3.
        'rettangolo 
        r = New RectangleF(rc.X, rc.Y + rc.Height - 15, rc.Width, 15)

        'brush per font 
        fd = New Drawing.Font(e.Font.FontFamily.Name, 12, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's sigla
        s = db.qb3_nome_scheda_(i, True, False)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.DrawString(s, fd, SystemBrushes.HighlightText, r, sf)
        Else
            gr.DrawString(s, fd, SystemBrushes.WindowText, r, sf)
        End If

        'distrugge l'oggetto grafico
        fd.Dispose()

        '4. cerchiello pali areadocviewer
        r = New RectangleF(rc.X, rc.Y, 10, 10)
        ' The dot turns yellow when a pile in the model uses this sheet.
        If (db.pm3_schedaqb_utilizzata_(i)) Then
            gr.FillEllipse(Brushes.Yellow, r)
        Else
            gr.FillEllipse(Brushes.LightGray, r)
        End If

        gr.DrawEllipse(Pens.Black, r)

        'in fondo a destra vengono scritti eventuali paloinmodel con quel tipo.
        r = New RectangleF(rc.X + 12, rc.Y, rc.Width - 12, 12)
        fd = New Drawing.Font(e.Font.FontFamily.Name, 10, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        '
        id = db.pm3_lista_pm_da_schedaqb_(i)
        If (id.Length > 0) Then
            For k As Integer = 0 To id.Length - 1
                id(k) += 1
            Next

            s = "[" & StringaDaElencoInteriOrdinato(id, ",", "÷", False) & "]"
        Else
            s = "[Non in uso]"
        End If
        gr.DrawString(s, fd, Brushes.LightGray, r, sf)

        'distrugge l'oggetto grafico
        fd.Dispose()
    End Sub

    ''' <summary>customdraw del ComboBox delle schede di qs3 (stess codice di soltanto sigla)</summary>
    ''' <remarks></remarks>
    Friend Sub sqs_drawitem(ByVal db As DBPalificate, ByVal sender As Object, ByVal e As DrawItemEventArgs)

        'base Indirizzo sezione
        Dim fd As Font
        Dim fl As Brush
        Dim fld As SolidBrush
        Dim pn As Pen
        Dim gr As Drawing.Graphics
        Dim gp As System.Drawing.Drawing2D.GraphicsPath
        Dim im As Image

        'inizializzazione
        Dim i As Integer = e.Index       'indice != SecEl
        Dim id() As Integer
        Dim s As String
        gr = e.Graphics
        Dim r As RectangleF
        Dim rc As Rectangle = e.Bounds
        im = Nothing

        'empty combo
        If (i < 0) Then Exit Sub
        ' This StringFormat starts without NoWrap; the flag is added only after the wrapped name
        ' has been drawn.
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        sf.Trimming = StringTrimming.EllipsisPath


        'brush per background
        fl = New SolidBrush(Color.LightGray)
        fl.Dispose()

        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.FillRectangle(SystemBrushes.Highlight, rc)
        Else
            gr.FillRectangle(SystemBrushes.Window, rc)
        End If

        'aggiusta rettangolo interno
        rc.Y += 2
        rc.Height -= 4

        'a. SENza SIGLA *************************
        '2. 
        'rettangolo per serie
        r = New RectangleF(rc.X, rc.Y + 15, rc.Width, rc.Height - 30)

        'brush per font per serie
        fd = New Drawing.Font(e.Font.FontFamily.Name, 12, Drawing.FontStyle.Regular, GraphicsUnit.Pixel)

        's
        s = db.qs3_nome_scheda_(i, False, True)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.DrawString(s, fd, SystemBrushes.HighlightText, r, sf)
        Else
            gr.DrawString(s, fd, SystemBrushes.WindowText, r, sf)
        End If

        'distrugge l'oggetto grafico
        fd.Dispose()

        '2. CON SIGLa
        'rettangolo per serie
        sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.NoWrap  'in questo modo il nome scheda è sottoalla sigla
        fd = New Drawing.Font(e.Font.FontFamily.Name, 80, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's
        s = db.qs3_sigla_scheda_(i)
        gp = PathDaString(s, gr, r, fd, sf)

        'penna e brush per disegnare
        fld = New Drawing.SolidBrush(AssegnaAlpha(g_dp.ParGlo(0).ParColor(1), Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)))
        pn = New Drawing.Pen(AssegnaAlpha(System.Drawing.Color.Black, Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)), 2)

        'scrive la sigla
        gr.DrawPath(pn, gp)
        gr.FillPath(fld, gp)

        'distrugge l'oggetto grafico
        gp.Dispose()
        pn.Dispose()
        fld.Dispose()
        fd.Dispose()

        '3.
        'rettangolo 
        r = New RectangleF(rc.X, rc.Y + rc.Height - 15, rc.Width, 15)

        'brush per font 
        fd = New Drawing.Font(e.Font.FontFamily.Name, 12, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's - nome scrhda
        s = db.qs3_nome_scheda_(i, True, False)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.DrawString(s, fd, SystemBrushes.HighlightText, r, sf)
        Else
            gr.DrawString(s, fd, SystemBrushes.WindowText, r, sf)
        End If

        'distrugge l'oggetto grafico
        fd.Dispose()

        '4. cerchiello pali areadocviewer
        r = New RectangleF(rc.X, rc.Y, 10, 10)
        If (db.pm3_schedaqs_utilizzata_(i)) Then
            gr.FillEllipse(Brushes.Yellow, r)
        Else
            gr.FillEllipse(Brushes.LightGray, r)
        End If

        gr.DrawEllipse(Pens.Black, r)

        'in fondo a destra vengono scritti eventuali paloinmodel con quel tipo.
        r = New RectangleF(rc.X + 12, rc.Y, rc.Width - 12, 12)
        fd = New Drawing.Font(e.Font.FontFamily.Name, 10, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        '
        id = db.pm3_lista_pm_da_schedaqs_(i)
        If (id.Length > 0) Then
            For k As Integer = 0 To id.Length - 1
                id(k) += 1
            Next

            s = "[" & StringaDaElencoInteriOrdinato(id, ",", "÷", False) & "]"
        Else
            s = "[Non in uso]"
        End If
        gr.DrawString(s, fd, Brushes.LightGray, r, sf)

        'distrugge l'oggetto grafico
        fd.Dispose()
    End Sub

    ''' <summary>customdraw del ComboBox delle schede di ra3</summary>
    ''' <remarks></remarks>
    Friend Sub sra_drawitem(ByVal db As DBPalificate, ByVal sender As Object, ByVal e As DrawItemEventArgs)

        'base Indirizzo sezione
        Dim fd As Font
        Dim fl As Brush
        Dim fld As SolidBrush
        Dim pn As Pen
        Dim gr As Drawing.Graphics
        Dim gp As System.Drawing.Drawing2D.GraphicsPath
        Dim im As Image

        'inizializzazione
        Dim i As Integer = e.Index       'indice != SecEl
        Dim id() As Integer
        Dim s As String
        gr = e.Graphics
        Dim r As RectangleF
        Dim rc As Rectangle = e.Bounds
        im = Nothing

        'empty combo
        If (i < 0) Then Exit Sub
        ' This StringFormat starts without NoWrap; the flag is added only after the wrapped name
        ' has been drawn.
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        sf.Trimming = StringTrimming.EllipsisPath


        'brush per background
        fl = New SolidBrush(Color.LightGray)
        fl.Dispose()

        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.FillRectangle(SystemBrushes.Highlight, rc)
        Else
            gr.FillRectangle(SystemBrushes.Window, rc)
        End If

        'aggiusta rettangolo interno
        rc.Y += 2
        rc.Height -= 4

        'a. SENza SIGLA *************************
        '2. 
        'rettangolo per serie
        r = New RectangleF(rc.X, rc.Y + 15, rc.Width, rc.Height - 30)

        'brush per font per serie
        fd = New Drawing.Font(e.Font.FontFamily.Name, 12, Drawing.FontStyle.Regular, GraphicsUnit.Pixel)

        's
        s = db.ra3_nome_scheda_(i, False, True)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.DrawString(s, fd, SystemBrushes.HighlightText, r, sf)
        Else
            gr.DrawString(s, fd, SystemBrushes.WindowText, r, sf)
        End If

        'distrugge l'oggetto grafico
        fd.Dispose()

        '2. CON SIGLa
        'rettangolo per serie
        sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.NoWrap  'in questo modo il nome scheda è sottoalla sigla
        fd = New Drawing.Font(e.Font.FontFamily.Name, 80, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's
        s = db.ra3_sigla_scheda_(i)
        gp = PathDaString(s, gr, r, fd, sf)

        'penna e brush per disegnare
        fld = New Drawing.SolidBrush(AssegnaAlpha(g_dp.ParGlo(0).ParColor(1), Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)))
        pn = New Drawing.Pen(AssegnaAlpha(System.Drawing.Color.Black, Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)), 2)

        'scrive la sigla
        gr.DrawPath(pn, gp)
        gr.FillPath(fld, gp)

        'distrugge l'oggetto grafico
        gp.Dispose()
        pn.Dispose()
        fld.Dispose()
        fd.Dispose()

        '3.
        'rettangolo 
        r = New RectangleF(rc.X, rc.Y + rc.Height - 15, rc.Width, 15)

        'brush per font 
        fd = New Drawing.Font(e.Font.FontFamily.Name, 12, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's - nome scheda
        s = db.ra3_nome_scheda_(i, True, False)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.DrawString(s, fd, SystemBrushes.HighlightText, r, sf)
        Else
            gr.DrawString(s, fd, SystemBrushes.WindowText, r, sf)
        End If

        'distrugge l'oggetto grafico
        fd.Dispose()

        '4. cerchiello pali areadocviewer
        r = New RectangleF(rc.X, rc.Y, 10, 10)
        If (db.pm3_schedara_utilizzata_(i)) Then
            gr.FillEllipse(Brushes.Yellow, r)
        Else
            gr.FillEllipse(Brushes.LightGray, r)
        End If

        gr.DrawEllipse(Pens.Black, r)

        'in fondo a destra vengono scritti eventuali paloinmodel con quel tipo.
        r = New RectangleF(rc.X + 12, rc.Y, rc.Width - 12, 12)
        fd = New Drawing.Font(e.Font.FontFamily.Name, 10, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        '
        id = db.pm3_lista_pm_da_schedara_(i)
        If (id.Length > 0) Then
            For k As Integer = 0 To id.Length - 1
                id(k) += 1
            Next

            s = "[" & StringaDaElencoInteriOrdinato(id, ",", "÷", False) & "]"
        Else
            s = "[Non in uso]"
        End If
        gr.DrawString(s, fd, Brushes.LightGray, r, sf)

        'distrugge l'oggetto grafico
        fd.Dispose()
    End Sub

    ''' <summary>customdraw del ComboBox delle schede di tr3</summary>
    ''' <remarks></remarks>
    Friend Sub srt_drawitem(ByVal db As DBPalificate, ByVal sender As Object, ByVal e As DrawItemEventArgs)

        'base Indirizzo sezione
        Dim fd As Font
        Dim fl As Brush
        Dim fld As SolidBrush
        Dim pn As Pen
        Dim gr As Drawing.Graphics
        Dim gp As System.Drawing.Drawing2D.GraphicsPath
        Dim im As Image

        'inizializzazione
        Dim i As Integer = e.Index       'indice != SecEl
        Dim id() As Integer
        Dim s As String
        gr = e.Graphics
        Dim r As RectangleF
        Dim rc As Rectangle = e.Bounds
        im = Nothing

        'empty combo
        If (i < 0) Then Exit Sub
        ' This StringFormat starts without NoWrap; the flag is added only after the wrapped name
        ' has been drawn.
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        sf.Trimming = StringTrimming.EllipsisPath


        'brush per background
        fl = New SolidBrush(Color.LightGray)
        fl.Dispose()

        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.FillRectangle(SystemBrushes.Highlight, rc)
        Else
            gr.FillRectangle(SystemBrushes.Window, rc)
        End If

        'aggiusta rettangolo interno
        rc.Y += 2
        rc.Height -= 4

        'a. SENza SIGLA *************************
        '2. 
        'rettangolo per serie
        r = New RectangleF(rc.X, rc.Y + 15, rc.Width, rc.Height - 30)

        'brush per font per serie
        fd = New Drawing.Font(e.Font.FontFamily.Name, 12, Drawing.FontStyle.Regular, GraphicsUnit.Pixel)

        's
        s = db.tr3_nome_scheda_(i, False, True)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.DrawString(s, fd, SystemBrushes.HighlightText, r, sf)
        Else
            gr.DrawString(s, fd, SystemBrushes.WindowText, r, sf)
        End If

        'distrugge l'oggetto grafico
        fd.Dispose()

        '2. CON SIGLa
        'rettangolo per serie
        sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.NoWrap  'in questo modo il nome scheda è sottoalla sigla
        fd = New Drawing.Font(e.Font.FontFamily.Name, 80, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's
        s = db.tr3_sigla_scheda_(i)
        gp = PathDaString(s, gr, r, fd, sf)

        'penna e brush per disegnare
        fld = New Drawing.SolidBrush(AssegnaAlpha(g_dp.ParGlo(0).ParColor(1), Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)))
        pn = New Drawing.Pen(AssegnaAlpha(System.Drawing.Color.Black, Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)), 2)

        'scrive la sigla
        gr.DrawPath(pn, gp)
        gr.FillPath(fld, gp)

        'distrugge l'oggetto grafico
        gp.Dispose()
        pn.Dispose()
        fld.Dispose()
        fd.Dispose()

        '3.
        'rettangolo 
        r = New RectangleF(rc.X, rc.Y + rc.Height - 15, rc.Width, 15)

        'brush per font 
        fd = New Drawing.Font(e.Font.FontFamily.Name, 12, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's sigla
        s = db.tr3_nome_scheda_(i, True, False)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.DrawString(s, fd, SystemBrushes.HighlightText, r, sf)
        Else
            gr.DrawString(s, fd, SystemBrushes.WindowText, r, sf)
        End If

        'distrugge l'oggetto grafico
        fd.Dispose()

        '4. cerchiello pali areadocviewer
        r = New RectangleF(rc.X, rc.Y, 10, 10)
        If (db.pm3_schedatr_utilizzata_(i)) Then
            gr.FillEllipse(Brushes.Yellow, r)
        Else
            gr.FillEllipse(Brushes.LightGray, r)
        End If

        gr.DrawEllipse(Pens.Black, r)

        'in fondo a destra vengono scritti eventuali paloinmodel con quel tipo.
        r = New RectangleF(rc.X + 12, rc.Y, rc.Width - 12, 12)
        fd = New Drawing.Font(e.Font.FontFamily.Name, 10, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        '
        id = db.pm3_lista_pm_da_schedatr_(i)
        If (id.Length > 0) Then
            For k As Integer = 0 To id.Length - 1
                id(k) += 1
            Next

            s = "[" & StringaDaElencoInteriOrdinato(id, ",", "÷", False) & "]"
        Else
            s = "[Non in uso]"
        End If
        gr.DrawString(s, fd, Brushes.LightGray, r, sf)

        'distrugge l'oggetto grafico
        fd.Dispose()
    End Sub

    ''' <summary>
    ''' Custom draw for the ks3 sheet combo. It uses the same layout as sqb_drawitem: a wrapped
    ''' name, the code painted over it, the name in the bottom strip, a usage dot and the list of
    ''' piles.
    ''' </summary>
    Friend Sub sks_drawitem(ByVal db As DBPalificate, ByVal sender As Object, ByVal e As DrawItemEventArgs)

        'base Indirizzo sezione
        Dim fd As Font
        Dim fl As Brush
        Dim fld As SolidBrush
        Dim pn As Pen
        Dim gr As Drawing.Graphics
        Dim gp As System.Drawing.Drawing2D.GraphicsPath
        Dim im As Image

        'inizializzazione
        Dim i As Integer = e.Index       'indice != SecEl
        Dim id() As Integer
        Dim s As String
        gr = e.Graphics
        Dim r As RectangleF
        Dim rc As Rectangle = e.Bounds
        im = Nothing

        'empty combo
        If (i < 0) Then Exit Sub
        ' This StringFormat starts without NoWrap, so the first name may wrap; NoWrap is added
        ' before the code is drawn.
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        sf.Trimming = StringTrimming.EllipsisPath


        'brush per background
        fl = New SolidBrush(Color.LightGray)
        fl.Dispose()

        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.FillRectangle(SystemBrushes.Highlight, rc)
        Else
            gr.FillRectangle(SystemBrushes.Window, rc)
        End If

        'aggiusta rettangolo interno
        rc.Y += 2
        rc.Height -= 4

        'a. SENza SIGLA *************************
        '2. 
        'rettangolo per serie
        r = New RectangleF(rc.X, rc.Y + 15, rc.Width, rc.Height - 30)

        'brush per font per serie
        fd = New Drawing.Font(e.Font.FontFamily.Name, 12, Drawing.FontStyle.Regular, GraphicsUnit.Pixel)

        's
        s = db.ks3_nome_scheda_(i, False, True)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.DrawString(s, fd, SystemBrushes.HighlightText, r, sf)
        Else
            gr.DrawString(s, fd, SystemBrushes.WindowText, r, sf)
        End If

        'distrugge l'oggetto grafico
        fd.Dispose()

        '2. CON SIGLa
        'rettangolo per serie
        sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.NoWrap  'in questo modo il nome scheda è sottoalla sigla
        fd = New Drawing.Font(e.Font.FontFamily.Name, 80, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's
        s = db.ks3_sigla_scheda_(i)
        gp = PathDaString(s, gr, r, fd, sf)

        'penna e brush per disegnare
        fld = New Drawing.SolidBrush(AssegnaAlpha(g_dp.ParGlo(0).ParColor(1), Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)))
        pn = New Drawing.Pen(AssegnaAlpha(System.Drawing.Color.Black, Convert.ToInt32(g_dp.ParGlo(0).ParInteger(0) * 255 / 100.0!)), 2)

        'scrive la sigla
        gr.DrawPath(pn, gp)
        gr.FillPath(fld, gp)

        'distrugge l'oggetto grafico
        gp.Dispose()
        pn.Dispose()
        fld.Dispose()
        fd.Dispose()

        '3.
        'rettangolo 
        r = New RectangleF(rc.X, rc.Y + rc.Height - 15, rc.Width, 15)

        'brush per font 
        fd = New Drawing.Font(e.Font.FontFamily.Name, 12, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        's
        s = db.ks3_nome_scheda_(i, True, False)
        If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
            gr.DrawString(s, fd, SystemBrushes.HighlightText, r, sf)
        Else
            gr.DrawString(s, fd, SystemBrushes.WindowText, r, sf)
        End If

        'distrugge l'oggetto grafico
        fd.Dispose()

        '4. cerchiello pali areadocviewer
        r = New RectangleF(rc.X, rc.Y, 10, 10)
        If (db.pm3_schedaks_utilizzata_(i)) Then
            gr.FillEllipse(Brushes.Yellow, r)
        Else
            gr.FillEllipse(Brushes.LightGray, r)
        End If

        gr.DrawEllipse(Pens.Black, r)

        'in fondo a destra vengono scritti eventuali paloinmodel con quel tipo.
        r = New RectangleF(rc.X + 12, rc.Y, rc.Width - 12, 12)
        fd = New Drawing.Font(e.Font.FontFamily.Name, 10, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        '
        id = db.pm3_lista_pm_da_schedaks_(i)
        If (id.Length > 0) Then
            For k As Integer = 0 To id.Length - 1
                id(k) += 1
            Next

            s = "[" & StringaDaElencoInteriOrdinato(id, ",", "÷", False) & "]"
        Else
            s = "[Non in uso]"
        End If
        gr.DrawString(s, fd, Brushes.LightGray, r, sf)

        'distrugge l'oggetto grafico
        fd.Dispose()

    End Sub

    ''' <summary>ritorna il testo dell'indice mouse per pianta fondazioni</summary>
    Friend Function info_mouse_pian_(ByVal pr As G2dPunto) As String

        Dim s As String
        ' N1 gives one decimal with the current culture's separators. For example, 1234.56 becomes
        ' "1,234.6" under an English culture. The values are in cm.
        s = String.Format("x_glob={0:N1};y_glob={1:N1} [cm]", pr.x, pr.y)

        Return s
    End Function

    ''' <summary>ritorna il testo dell'indice mouse per dettaglio pali</summary>
    Friend Function info_mouse_dett_(ByVal pr As G2dPunto) As String

        Dim s As String
        ' In the pile detail view the second coordinate is vertical, so pr.y is labelled z_glob.
        ' The horizontal coordinate is local.
        s = String.Format("x_loc={0:N1};z_glob={1:N1} [cm]", pr.x, pr.y)

        Return s
    End Function

    ''' <summary>ritorna il testo dell'indice mouse per dettaglio sezione orizz.</summary>
    Friend Function info_mouse_sez_(ByVal pr As G2dPunto) As String

        Dim s As String
        ' The section view uses plain x and y labels with no global or local qualifier.
        s = String.Format("x={0:N1};y={1:N1} [cm]", pr.x, pr.y)

        Return s
    End Function

    ''' <summary>evidenzia fisicamente la riga indicata del Grigliato con stringhe</summary>
    ''' <param name="c">controllo CtrGriStringhe</param>
    ''' <param name="i">indice riga da evidenziare (0=primariga)</param>
    ''' <remarks></remarks>
    Friend Sub ctrgri_evidenzia_riga(ByVal c As CtrGriStringhe, ByVal i As Integer, ByVal evi As Boolean)

        '0. verifiche
        If (i < 0) Then Exit Sub
        ' An index past the last row is ignored silently, just like a negative one.
        If (i > c.GriTitoloRighe.Count - 1) Then Exit Sub

        '2. imposta usa realmente colori
        c.GriTitoloRighe(i).UsaColoriCelle = evi
        ' The colour is set even when evi is False, so the next highlight always uses the current
        ' ParColor(10).
        c.GriTitoloRighe(i).ColSfondoCelle = g_dp.ParGlo(0).ParColor(10)

    End Sub

    ''' <summary>evidenzia fisicamente tutte le riga del Grigliato con stringhe</summary>
    ''' <param name="c">controllo CtrGriStringhe</param>
    ''' <remarks></remarks>
    Friend Sub ctrgri_evidenzia_tutte(ByVal c As CtrGriStringhe, ByVal evi As Boolean)

        ' An empty grid makes this loop do nothing. Each row gets the same flag and colour as in
        ' ctrgri_evidenzia_riga.
        For i As Integer = 0 To c.GriTitoloRighe.Count - 1
            'imposta usa realmente colori
            c.GriTitoloRighe(i).UsaColoriCelle = evi
            c.GriTitoloRighe(i).ColSfondoCelle = g_dp.ParGlo(0).ParColor(10)

        Next
    End Sub

    ' The art of these icons is not among the sources: a missing resource gives a blank 16 x 16 image.
    'PALLA VERDE-GRIGIO
    Friend Function RisPallaVerde() As Image
        'risorse e inserimento img
        Dim nomefile As String

        ' Icons are read from resources embedded in this assembly. Their names are the namespace
        ' prefix "ObteRo." followed by the file name, and a mismatch finds no resource.
        Dim Asb As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        nomefile = "ObteRo.img_palla_verde.png"
        ' The stream stays open because an Image created by FromStream keeps reading from it for
        ' as long as the image exists.
        Dim imstream As System.IO.Stream = Asb.GetManifestResourceStream(nomefile)

        'ritorna immagine
        RisPallaVerde = If(imstream Is Nothing, New Bitmap(16, 16), Image.FromStream(imstream, True))

    End Function
    'PALLA BLU-SCURO
    Friend Function RisPallaBlu() As Image
        'risorse e inserimento img
        Dim nomefile As String

        Dim Asb As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        nomefile = "ObteRo.img_palla_blu.png"
        Dim imstream As System.IO.Stream = Asb.GetManifestResourceStream(nomefile)

        'ritorna immagine
        RisPallaBlu = If(imstream Is Nothing, New Bitmap(16, 16), Image.FromStream(imstream, True))

    End Function
    'PALLA GRIGIA
    Friend Function RisPallaGrigia() As Image
        'risorse e inserimento img
        Dim nomefile As String

        Dim Asb As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        nomefile = "ObteRo.img_palla_grigia.png"
        Dim imstream As System.IO.Stream = Asb.GetManifestResourceStream(nomefile)

        'ritorna immagine
        RisPallaGrigia = If(imstream Is Nothing, New Bitmap(16, 16), Image.FromStream(imstream, True))


    End Function
    'TIPO DI PALO
    Friend Function RisPaloInfisso16() As Image
        'risorse e inserimento img
        Dim nomefile As String

        Dim Asb As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' The 16 px icons follow the same naming pattern. The "_16_" part of the resource name
        ' must match the embedded file exactly.
        nomefile = "ObteRo.img_16_palo_infisso.png"
        Dim imstream As System.IO.Stream = Asb.GetManifestResourceStream(nomefile)

        'ritorna immagine
        RisPaloInfisso16 = If(imstream Is Nothing, New Bitmap(16, 16), Image.FromStream(imstream, True))

    End Function
    'TIPO DI PALO
    Friend Function RisPaloTrivellato16() As Image
        'risorse e inserimento img
        Dim nomefile As String

        Dim Asb As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        nomefile = "ObteRo.img_16_palo_trivellato.png"
        Dim imstream As System.IO.Stream = Asb.GetManifestResourceStream(nomefile)

        'ritorna immagine
        RisPaloTrivellato16 = If(imstream Is Nothing, New Bitmap(16, 16), Image.FromStream(imstream, True))

    End Function
    'TIPO DI PALO
    Friend Function RisPaloElicaContinua16() As Image
        'risorse e inserimento img
        Dim nomefile As String

        Dim Asb As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        nomefile = "ObteRo.img_16_palo_elicacontinua.png"
        Dim imstream As System.IO.Stream = Asb.GetManifestResourceStream(nomefile)

        'ritorna immagine
        RisPaloElicaContinua16 = If(imstream Is Nothing, New Bitmap(16, 16), Image.FromStream(imstream, True))

    End Function
    'TIPO DI PALO
    Friend Function RisMicropalo16() As Image
        'risorse e inserimento img
        Dim nomefile As String

        Dim Asb As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        nomefile = "ObteRo.img_16_micropalo.png"
        Dim imstream As System.IO.Stream = Asb.GetManifestResourceStream(nomefile)

        'ritorna immagine
        RisMicropalo16 = If(imstream Is Nothing, New Bitmap(16, 16), Image.FromStream(imstream, True))

    End Function
    'TIPO DI TERRENO
    Friend Function RisTerrenoNonCoesivo16() As Image
        'risorse e inserimento img
        Dim nomefile As String

        Dim Asb As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' The soil icons are loaded the same way as the pile icons, and each call returns a new
        ' Image instance.
        nomefile = "ObteRo.img_16_terreno_noncoesivo.png"
        Dim imstream As System.IO.Stream = Asb.GetManifestResourceStream(nomefile)

        'ritorna immagine
        RisTerrenoNonCoesivo16 = If(imstream Is Nothing, New Bitmap(16, 16), Image.FromStream(imstream, True))

    End Function
    'TIPO DI TERRENO
    Friend Function RisTerrenoCoesivo16() As Image
        'risorse e inserimento img
        Dim nomefile As String

        Dim Asb As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        nomefile = "ObteRo.img_16_terreno_coesivo.png"
        Dim imstream As System.IO.Stream = Asb.GetManifestResourceStream(nomefile)

        'ritorna immagine
        RisTerrenoCoesivo16 = If(imstream Is Nothing, New Bitmap(16, 16), Image.FromStream(imstream, True))

    End Function
    'TIPO FONDAZIONE
    Friend Function RisRoccia16() As Image
        'risorse e inserimento img
        Dim nomefile As String

        Dim Asb As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        nomefile = "ObteRo.img_16_roccia.png"
        Dim imstream As System.IO.Stream = Asb.GetManifestResourceStream(nomefile)

        'ritorna immagine
        RisRoccia16 = If(imstream Is Nothing, New Bitmap(16, 16), Image.FromStream(imstream, True))

    End Function

    ''' <summary>
    ''' Joins the tool strips of a window's top panel in rows by the Location each was given (top to
    ''' bottom, then left to right), as the Designer and the window's start code place them, and keeps
    ''' each strip as wide as its items and each of its text boxes as wide as the Designer made it.
    ''' Mono's ToolStripPanel builds its rows once, at its first layout, in TabIndex order; takes its
    ''' height from its visible strips laid out as a flow, not from its rows, so the rows below the
    ''' first are cut off; sizes a strip only when a strip of its row changes size, so a strip whose
    ''' items grow (the prompt of a command) sends them to its overflow; and sizes a tool-strip text
    ''' box to the text it holds, so an empty one has no width.
    ''' </summary>
    Friend Sub BarreInRighe(ByVal pan As ToolStripPanel)
        Dim barre As List(Of ToolStrip) = pan.Controls.OfType(Of ToolStrip)().OrderBy(Function(b) b.Top).ThenBy(Function(b) b.Left).ToList()
        For i As Integer = 0 To barre.Count - 1
            barre(i).TabIndex = i
            For Each t As ToolStripTextBox In barre(i).Items.OfType(Of ToolStripTextBox)()
                t.AutoSize = False
                t.TextBox.MinimumSize = New Size(t.Width, 0)
            Next
            If Not barre(i).Stretch Then
                barre(i).Width = barre(i).PreferredSize.Width
                AddHandler barre(i).Layout, Sub(b, e) CType(b, ToolStrip).Width = CType(b, ToolStrip).PreferredSize.Width
            End If
        Next
        ' The panel's height is then the one its rows give it. Without AutoSize the panel takes back
        ' the size it was made with (no width, no height): it keeps its width, and the window is laid
        ' out again only when shown, so the views sized and fitted in the start code keep their size.
        pan.Parent.SuspendLayout()
        pan.AutoSize = False
        pan.Width = pan.Parent.Width
        pan.Parent.ResumeLayout(False)
        ' A strip laid out narrower while the window was built keeps its last items in its overflow.
        ' Laid out once more now, it takes them back; Mono then lays out the overflow with its old
        ' items, which moves them over the first buttons, but the layout when the window shows puts
        ' them back in place. Without this, that layout is the one that takes them back, nothing
        ' comes after it, and those items stay over the first buttons, where a click misses them.
        For Each b As ToolStrip In barre
            b.PerformLayout()
        Next
    End Sub

End Module
