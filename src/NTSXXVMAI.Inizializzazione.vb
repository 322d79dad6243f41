' Sets up an embedded control that displays one stored e-mail, called by a parent form through
' NTSSetParam. That method creates the CLEXXVMAI entity, wires its RemoteEvent to
' GestisciEventiEntity, prepares controls and combos, and reads the call parameters that decide
' which panels and commands appear. It then loads the message through Apri. The entity, dsVmai and
' the flags below are shared by the partial class's other files. Closing and the Exit button both
' run the save handler first, so pending edits are written before the entity is marked as closing.
Imports DevExpress.XtraBars

Partial Public Class NTSXXVMAI
    Inherits NTSUserControl

    ''' <summary>
    ''' Holds the loaded message tables, including "EMAILDES", whose recipient rows decide whether
    ''' the company combo may change.
    ''' </summary>
    Public dsVmai As New DataSet
    Public dcVmai As New BindingSource
    ''' <summary>
    ''' Id of the message to show, copied from the caller's dPar1. A zero value means nothing is
    ''' opened.
    ''' </summary>
    Public lIdEmail As Integer = 0

    Dim mnuPopFile As New NTSPopupMenu
    Dim mnuPopContatti As New NTSPopupMenu
    Dim mnuPopRiferimenti As New NTSPopupMenu

    ''' <summary>
    ''' Company code passed to the module-flag lookups. While it stays "", those lookups run against
    ''' an empty code.
    ''' </summary>
    Public strDitta As String = ""

    'Riferimento al figlio chiamante

    Private bAbilitaCS As Boolean = False
    ''' <summary>
    ''' Starts True so that handlers fired while the form is being filled can skip their work. It
    ''' turns False only when NTSSetParam reaches its end, so any early exit leaves it True.
    ''' </summary>
    Private bSaltaEventi As Boolean = True
    Private bLetta As Boolean = False
    Private lLastID As Integer = 0
    Private lAltezza As Integer = 15
    Private strNomeFile As String = ""
    Private bAllegatoPresente As Boolean = False
    Private bAllegatiCreati As Boolean = False
    Private lAltezzaThread As Integer = 0
    Private bError As Boolean = False
    Private bShow As Boolean = False
    Private lIdMailAllegata As Integer = 0
    Private bNoRichiestaLettura As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' Captured after InitializeComponent, so the control can never shrink below its designer
        ' size.
        Me.MinimumSize = Me.Size
    End Sub

    ''' <summary>
    ''' The close flag is set only if the save handler returns without throwing. If the save fails,
    ''' the error is logged and bInChiusura stays unchanged.
    ''' </summary>
    Public Sub InChiusura()
        Try
            tlbSalva_ItemClick(Me, Nothing)
            oCleVmai.bInChiusura = True
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Entity events arrive here through RemoteEvent. Two event types are handled locally and every
    ''' other type goes to the parent form unchanged.
    ''' </summary>
    Public Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Dim ctlFocus As Control = Nothing
        Try
            Select Case e.TipoEvento
                Case "CHECKCAMBIODITTA"
                    AbilitaDisabilitaCambioDitta()
                Case "CALL_PROCESSSTART"
                    ' This inner handler catches any failure to launch e.Message and shows it as
                    ' "no associated application", so the error never reaches GestError.
                    Try
                        oParent.NTSProcessStart(e.Message, "")
                    Catch ex As Exception
                        oApp.MsgBoxErr(oApp.Tr(Me, 129841436674682822, "Al file non è associata nessuna applicazione in grado di aprirlo."))
                    End Try
                Case Else
                    oParent.GestisciEventiEntity(sender, e)
            End Select
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The begin/end init calls sit outside the Try, so the closing call still runs after a logged
    ''' exception.
    ''' </summary>
    Public Overridable Sub InitControls()

        oParent.InitControlsBeginEndInit(Me, False)
        Try
            ' Glyph loading has its own empty handler, so a missing image file does not stop the
            ' field parameters below from being set.
            Try
                tlbNonLetta.GlyphPath = oApp.ChildImageDir & "\toread.gif"
                tlbInoltra.GlyphPath = oApp.ChildImageDir & "\forward.gif"
                tlbRispondiTutti.GlyphPath = oApp.ChildImageDir & "\replyall.gif"
                tlbRispondi.GlyphPath = oApp.ChildImageDir & "\reply.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                tlbPrecedente.GlyphPath = oApp.ChildImageDir & "\moveprevious.gif"
                tlbSuccessivo.GlyphPath = oApp.ChildImageDir & "\movenext.gif"
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try
            edEm_vers.NTSSetParam(oMenu, oApp.Tr(Me, 128915225269476803, "Versione"), "0")
            edEm_numord.NTSSetParam(oMenu, oApp.Tr(Me, 128915225269632789, "Numero"), "0")
            edEm_serie.NTSSetParam(oMenu, oApp.Tr(Me, 128915225269788775, "Serie"), CLN__STD.SerieMaxLen)
            edEm_anno.NTSSetParam(oMenu, oApp.Tr(Me, 128915225270100747, "Anno"), "0")
            edEm_codcrac.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128915342399095222, "Codice attività"), 317)
            edEm_codoppo.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128928059033886669, "Codice opportunità"), 312)
            edEm_codcamp.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130473879962806188, "Codice Campagna"), 74)

            cbEm_tipork.NTSSetParam(oApp.Tr(Me, 129041481718750000, "Tipo documento"))
            edEm_numcontr.NTSSetParam(oMenu, oApp.Tr(Me, 129042425160937500, "Num. contratto"), "0", 9, 0, 999999999)
            edEm_codchia.NTSSetParam(oMenu, oApp.Tr(Me, 129042425161250000, "Chiamata"), "0", 9, 0, 999999999)
            edEm_numrata.NTSSetParam(oMenu, oApp.Tr(Me, 129042425161406250, "Numero rata"), "0", 9, 0, 999999999)
            cbCodditt.NTSSetParam(oApp.Tr(Me, 130474043377273601, "Ditta"))

            ' In touch mode with large characters, each existing toolbar glyph is replaced by a
            ' 26x26 copy. The copy is made before the original is disposed, because it is drawn
            ' from the live image.
            If oApp.bTouchScreen And oApp.bBigChar Then
                Dim btmBitMap As Image = Nothing
                For i As Integer = 0 To NtsBarManager1.Items.Count - 1
                    If NtsBarManager1.Items(i).Glyph IsNot Nothing Then
                        'Solo se esistono le immagini
                        btmBitMap = New Bitmap(CType(NtsBarManager1.Items(i).Glyph, Bitmap), 26, 26)
                        NtsBarManager1.Items(i).Glyph.Dispose()
                        NtsBarManager1.Items(i).Glyph = Nothing
                        NtsBarManager1.Items(i).Glyph = btmBitMap
                    End If
                Next
            End If

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        oParent.InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' Caller-supplied entry point and the real initialiser. The order matters: the entity must
    ''' exist and pass Init before InitControls, CaricaCombo and Apri use it. Each failure path
    ''' exits early, either silently or after hiding pnTutto, and leaves bSaltaEventi True.
    ''' </summary>
    Public Overridable Sub NTSSetParam(ByRef Menu As CLE__MENU, ByVal NomeCampo As String, ByVal ChildChiamante As String, ByRef Param As CLE__CLDP)
        Try
            oMenu = Menu
            oApp = oMenu.App
            strNomeCampo = NomeCampo
            oParent = CType(Me.FindForm, FRM__CHIL)

            Dim strWarning As String = ""
            Dim oCleByte As Object = Nothing

            ' Creates the entity by name and returns it as Object. On failure, the warning text is
            ' shown inside the error message and setup stops.
            If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNXXVMAI", "BEXXVMAI", oCleByte, strWarning, False, "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128271029889882656, "ERRORE in fase di creazione Entity:" & vbCrLf & strWarning))
                Exit Sub
            End If

            oCleVmai = DirectCast(oCleByte, CLEXXVMAI)

            'gestione remoting
            oParent.bRemoting = Menu.Remoting("BNXXVMAI", oParent.strRemoteServer, oParent.strRemotePort)

            'aggiunto l'evento RemoteEvent che aveva problemi se
            'modulo centrale sul server e PC presenti in rete
            'vale anche per altri prog client/server con gestione eventi
            AddHandler oCleVmai.RemoteEvent, AddressOf GestisciEventiEntity

            ' If Init fails, setup stops without a message and the call parameters are never
            ' stored.
            If Not oCleVmai.Init(oApp, oParent.NTSScript, oMenu.oCleComm, _
                                 "Visualizzazione e-mail", oParent.bRemoting, oParent.strRemoteServer, oParent.strRemotePort) Then
                Exit Sub
            End If
            oCallParams = Param
            oCleVmai.strChildParent = ChildChiamante

            InitControls()
            CaricaCombo()

            ' The rate-number label and field are moved onto the version's spot. They share one
            ' place, so only one of the two is shown at a time.
            lbXx_numrata.Location = lbXx_vers.Location
            edEm_numrata.Location = edEm_vers.Location

            edEm_anno.Visible = True
            edEm_numord.Visible = True
            edEm_serie.Visible = True
            edEm_vers.Visible = True
            edEm_codchia.Visible = False
            edEm_numcontr.Visible = False
            edEm_numrata.Visible = False

            lbXx_anno.Visible = True
            lbXx_numord.Visible = True
            lbXx_serie.Visible = True
            lbXx_vers.Visible = True
            lbXx_descs.Visible = False
            lbXx_codchia.Visible = False
            lbXx_numcontr.Visible = False
            lbXx_numrata.Visible = False
            lbXx_offerta.Visible = True

            'Gestione richieste di lettura

            bNoRichiestaLettura = CBool(oMenu.GetSettingBus("BSEMVMAI", "OPZIONI", ".", "NoRichiestaConfermaLettura", "0", ".", "0"))

            ' Remembers where the sender label first sits before any later layout changes.
            ptMittLocation = lbEm_nomemitt.Location

            NTSMenuContextFile = tlbGestFile
            NTSMenuContextContatti = tlbGestContatti
            NTSMenuContextRiferimenti = tlbGestRiferimenti

            AddHandler lbEm_nomemitt.MouseClick, AddressOf Contatti_MouseClick
            AddHandler lbEm_nomemitt.DoubleClick, AddressOf Contatto_DoubleClick

            'SE IL DB NON LO ABILITA DISABILITA LE ASSOCIAZIONI
            If (oMenu.ModuliExtDittaDitt(strDitta) And 32) = 0 Then
                edEm_codcrac.Visible = False
                edEm_codoppo.Visible = False
                lbOppo.Visible = False
                lbAttivita.Visible = False
                lbXx_codoppo.Visible = False
                lbXx_attivita.Visible = False
                tlbApriAtt.Visible = False
                tlbApriOppo.Visible = False
                pnInfoBus.Height = 57
            End If

            ' Read after the module check above, so lHInfoBus holds 57 when the links were hidden,
            ' otherwise the designer height.
            lTopAtt = edEm_codcrac.Top
            lTopOppo = edEm_codoppo.Top

            lHInfoBus = pnInfoBus.Height

            oCleVmai.strAllegatiDir = oMenu.GetSettingBus("OPZIONI", ".", ".", "AllegatiDir", "", ".", "")

            ' When no attachments folder is configured, the folder becomes a sibling of the report
            ' folder. For example, RptDir "C:\prog\rpt" cuts at its last separator and gives
            ' "C:\prog\asc". A path with no separator of either kind hides everything and stops
            ' setup.
            If oCleVmai.strAllegatiDir = "" Then
                Dim RptDirIndex As Integer = oApp.RptDir.LastIndexOfAny(New Char() {"\"c, "/"c})
                If RptDirIndex <> -1 Then
                    oCleVmai.strAllegatiDir = oApp.RptDir.Substring(0, RptDirIndex) & "\asc"
                Else
                    oApp.MsgBoxErr(oApp.Tr(Me, 129055396272379901, "Errore durante la ricerca della cartella degli allegati"))
                    pnTutto.Visible = False
                    Exit Sub
                End If
            End If
            ' With no call parameters the control has nothing to show, so it hides itself. This
            ' check comes after the folder lookup, so a folder error takes priority.
            If oCallParams Is Nothing Then
                pnTutto.Visible = False
                Exit Sub
            End If
            ' Each Boolean parameter from the caller turns one area on. bPar1 False gives a
            ' view-only layout: the toolbar is hidden and the link fields are locked.
            If Not oCallParams.bPar1 Then
                tlbMain.Visible = False
                edEm_codoppo.Enabled = False
                edEm_codcrac.Enabled = False
                edEm_anno.Enabled = False
                edEm_serie.Enabled = False
                edEm_numord.Enabled = False
                edEm_vers.Enabled = False
                cbEm_tipork.Enabled = False
                edEm_codcamp.Enabled = False
                'Normalmente, tramite il Menu viene reimpostato il tasto di scelta rapida.
                'In questo caso specifico però non posso usare il menu per cui devo disattivare i tasti di scelta rapida
                'personalmente.
                tlbNuovo.ItemShortcut = Nothing
                tlbZoom.ItemShortcut = Nothing
                tlbSalva.ItemShortcut = Nothing
                tlbRipristina.ItemShortcut = Nothing
                tlbCancella.ItemShortcut = Nothing
            End If
            If Not oCallParams.bPar2 Then
                tlbEsci.Visible = False
                tlbGuida.Visible = False
            End If
            If Not oCallParams.bPar3 Then pnInfo.Visible = False
            If Not oCallParams.bPar4 Then pnInfoBus.Visible = False
            If Not oCallParams.bPar5 Then pnEmail.Visible = False

            ' Hands the caller's object to the entity. SetXxcmai can replace it later.
            oCleVmai.oCleCmai = oCallParams.ctlPar1

            ' Each part keeps its full width, so millisecond 7, day 45, minute 3, second 9 and hour 14
            ' give "007045030914", and no two moments of a year give the same digits.
            oCleVmai.strCartellaID = String.Concat(New String() {Now.Millisecond.ToString("000"), Now.DayOfYear.ToString("000"), Now.Minute.ToString("00"), Now.Second.ToString("00"), Now.Hour.ToString("00")})

            ' dPar1 carries the message id. Zero hides the whole control and skips loading, so
            ' lIdEmail keeps its previous value.
            If oCallParams.dPar1 <> 0 Then
                lIdEmail = CLN__STD.NTSCInt(oCallParams.dPar1)
            Else
                pnTutto.Visible = False
                Exit Sub
            End If

            ' strPar2 "S" opens the message read-only. Every editing, reply and delete command is
            ' disabled, along with all the link fields, while the message is still shown.
            If oCallParams.strPar2 = "S" Then
                tlbSalva.Enabled = False
                tlbInoltra.Enabled = False
                tlbRispondi.Enabled = False
                tlbRispondiTutti.Enabled = False
                tlbNonLetta.Enabled = False
                tlbCancella.Enabled = False
                tlbRipristina.Enabled = False
                cbEm_tipork.Enabled = False
                edEm_numrata.Enabled = False
                edEm_codchia.Enabled = False
                edEm_anno.Enabled = False
                edEm_serie.Enabled = False
                edEm_numord.Enabled = False
                edEm_vers.Enabled = False
                edEm_codoppo.Enabled = False
                edEm_codcrac.Enabled = False
                edEm_codcamp.Enabled = False
            End If

            ' Loading happens only after all visibility and enabling rules are in place.
            ' bSaltaEventi is cleared afterwards, so events raised during loading are still
            ' skipped.
            Apri()

            bSaltaEventi = False

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the caller swap the object after setup. If the assignment throws, the error is logged
    ''' and the function returns its default value, False.
    ''' </summary>
    Public Overridable Function SetXxcmai(ByRef Cmai As Object) As Boolean
        Try
            oCleVmai.oCleCmai = Cmai
            Return True
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub CaricaCombo()

        Dim ds As New DataTable ' Per il tipo documento
        Dim dt As New DataTable ' Per le ditte

        Try

            ' The entity fills the companies table. The combo shows and returns the same "codditt"
            ' column.
            oCleVmai.DittePossibili(dt)

            dt.AcceptChanges()
            cbCodditt.DataSource = dt
            cbCodditt.ValueMember = "codditt"
            cbCodditt.DisplayMember = "codditt"

            ' Runs the selection handler once by hand for the first bound value, before the
            ' document-type list is built below.
            cbCodditt_SelectedValueChanged(cbCodditt, Nothing)

            ' Carico il tipo documento, che sarà il default successivamente

            ds.Columns.Add("val")
            ds.Columns.Add("cod")

            ds.Rows.Add(New Object() {"-- Nessuno --", "-"})
            'Documenti
            If (oMenu.ModuliSupDittaDitt(strDitta) And 32) <> 0 Then
                ds.Rows.Add(New Object() {"-- Documenti --", ""})
                ds.Rows.Add(New Object() {"Fatture Imm. emesse", "A"})
                ds.Rows.Add(New Object() {"D.D.T. emessi", "B"})
                ds.Rows.Add(New Object() {"Corrispettivi emessi", "C"})
                ds.Rows.Add(New Object() {"Fatture Diff. emesse", "D"})
                ds.Rows.Add(New Object() {"Note di Addebito emesse", "E"})
                ds.Rows.Add(New Object() {"Ric.Fiscale Emessa", "F"})
                ds.Rows.Add(New Object() {"Riemissione Ric.Fiscali", "I"})
                ds.Rows.Add(New Object() {"Note Accr. ricevute", "J"})
                ds.Rows.Add(New Object() {"Fatture Diff. ricevute", "K"})
                ds.Rows.Add(New Object() {"Fatture Imm. ricevute", "L"})
                ds.Rows.Add(New Object() {"D.D.T. ricevuti", "M"})
                ds.Rows.Add(New Object() {"Note Accr. emesse", "N"})
                ds.Rows.Add(New Object() {"Fatt.Ric.Fisc.Differita", "P"})
                ds.Rows.Add(New Object() {"Fatt.Ric.Fisc. Emessa", "S"})
                ds.Rows.Add(New Object() {"Carico da produz.", "T"})
                ds.Rows.Add(New Object() {"Scarico a produz.", "U"})
                ds.Rows.Add(New Object() {"Bolle di mov. interna", "Z"})

                'Ordini
                ds.Rows.Add(New Object() {"-- Ordini --", ""})
                ds.Rows.Add(New Object() {"Impegno di commessa", "#"})
                ds.Rows.Add(New Object() {"Ord.for.aperto", "$"})
                ds.Rows.Add(New Object() {"Ordine di produzione", "H"})
                ds.Rows.Add(New Object() {"Ordine fornitore", "O"})
                ds.Rows.Add(New Object() {"Preventivo", "Q"})
                ds.Rows.Add(New Object() {"Impegno cliente", "R"})
                ds.Rows.Add(New Object() {"Imp.cli.aperto", "V"})
                ds.Rows.Add(New Object() {"Impegno Trasferimento", "X"})
                ds.Rows.Add(New Object() {"Impegno di produzione", "Y"})

                'Altro
                ds.Rows.Add(New Object() {"-- Altro --", ""})
                ds.Rows.Add(New Object() {"Scadenza", "@"})
            End If
            If (oMenu.ModuliExtDittaDitt(strDitta) And 32) <> 0 Then
                'Offerte
                ds.Rows.Add(New Object() {"Offerta", "!"})
            End If
            If (oMenu.ModuliExtDittaDitt(strDitta) And 32) <> 0 And bAbilitaCS Then
                ds.Rows.Add(New Object() {"Contratti (CS)", "§"})
                ds.Rows.Add(New Object() {"Chiamate (CS)", "*"})
            End If

            cbEm_tipork.DataSource = ds
            cbEm_tipork.ValueMember = "cod"
            cbEm_tipork.DisplayMember = "val"

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Locks the company combo once the message is tied to company-specific data. Checks run in
    ''' order and the first match exits: a chosen document type with a nonzero order, call or
    ''' contract number, then any linked activity, opportunity or campaign, then any recipient of
    ''' type 'B'. Only when none matches is the combo enabled again.
    ''' </summary>
    Public Overridable Sub AbilitaDisabilitaCambioDitta()

        Try

            ' Choosing a type with every number still zero does not lock the combo. For example,
            ' type "A" with order 0 falls through to the next checks.
            If cbEm_tipork.SelectedValue <> "-" AndAlso _
                    (CLN__STD.NTSCInt(edEm_numord.Text) <> 0 _
                    OrElse CLN__STD.NTSCInt(edEm_codchia.Text) <> 0 _
                    OrElse CLN__STD.NTSCInt(edEm_numcontr.Text) <> 0) Then
                cbCodditt.Enabled = False
                Exit Sub
            End If

            'Se vi sono attività o opportunità collegate disabilito il combo ditta
            If CLN__STD.NTSCInt(edEm_codcrac.Text) <> 0 _
                    OrElse CLN__STD.NTSCInt(edEm_codoppo.Text) <> 0 _
                    OrElse CLN__STD.NTSCInt(edEm_codcamp.Text) <> 0 Then
                cbCodditt.Enabled = False
                Exit Sub
            End If

            ' This check needs the "EMAILDES" table in dsVmai. If the table is absent, the lookup
            ' throws and the logged exception leaves the combo as it was.
            If dsVmai.Tables("EMAILDES").Select("emd_tipodes = 'B'").Length > 0 Then
                cbCodditt.Enabled = False
                Exit Sub
            End If

            cbCodditt.Enabled = True

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Saves first, then closes the form only while the Exit button is visible. With bPar2 False
    ''' nothing is closed. Any exception is discarded without a message.
    ''' </summary>
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try

            tlbSalva_ItemClick(Me, Nothing)

            If tlbEsci.Visible Then Me.FindForm.Close()
        Catch ex As Exception

        End Try
    End Sub
End Class
