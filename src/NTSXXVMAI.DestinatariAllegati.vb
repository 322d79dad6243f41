' Builds the clickable layout of an e-mail's recipients and attachments and handles clicks on
' them. Recipient labels are placed left to right in a panel and wrap to a new row when full; rows
' added to a panel grow pnInfo or pnInfoBus. Attachments are read on a background thread that
' decodes each file and calls back to the UI thread through Invoke to add an icon and a label to
' pnAllegati. The fields lDimAll, lAltAll, lAltezzaThread, strNomeFile and lIdMailAllegata carry
' the layout position and the current item between the thread and those callbacks. Double-clicks
' open files or nested e-mails, and right-clicks store the target and show a context menu.
#Region "Imports"
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__LOG
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__DOCLINK
Imports System.IO
#End Region

Partial Public Class NTSXXVMAI
    Inherits NTSUserControl

    ''' <summary>
    ''' Adds one recipient label to pnCon, with lDim and lAlt as the running x and y cursor shared
    ''' across calls for the same panel. Example: panel 300 wide, lDim 250, label 80 wide gives 330
    ''' &gt; 300, so lDim becomes 0, lAlt grows by lAltezza, the label goes to (0, lAlt) and lDim
    ''' ends at 80.
    ''' </summary>
    Public Overridable Function PosizionaACc(ByRef pnCon As NTSPanel, ByVal strEmail As String, ByVal strDest As String, ByVal lAltezza As Integer, ByRef lDim As Integer, ByRef lAlt As Integer, ByVal strTipoDest As String, ByVal lRiga As Integer) As Boolean
        Dim lblAppoggio As New NTSLabel
        Try
            'Aggiungo una Label.
            pnCon.Controls.Add(lblAppoggio)
            lblAppoggio.AutoSize = True

            ' The label was just added, so Controls(Count - 1) is lblAppoggio; any other
            ' strTipoDest leaves the label without text.
            Select Case strTipoDest
                Case "I"
                    'Se è il destinatario...
                    pnCon.Controls(pnCon.Controls.Count - 1).Text = strDest & " "
                    lblAppoggio.BorderStyle = BorderStyle.FixedSingle
                    lblAppoggio.BackColor = Color.White
                Case "E"
                    'Se il destinatario è interno...
                    pnCon.Controls(pnCon.Controls.Count - 1).Text = strDest & " "
                    lblAppoggio.BorderStyle = BorderStyle.FixedSingle
                    lblAppoggio.BackColor = Color.PaleGreen
                Case "X"
                    'Se sono gli altri destinatari
                    pnCon.Controls(pnCon.Controls.Count - 1).Text = strDest & ";"
                    lblAppoggio.BorderStyle = BorderStyle.None
                    lblAppoggio.BackColor = Color.Transparent
            End Select

            'Inserisco il tag della label.
            lblAppoggio.Tag = lRiga

            'Controlli per il wrap delle email mano a mano.
            If lDim + lblAppoggio.Width > pnCon.Width Then
                'Vado a capo.
                lDim = 0
                pnCon.Height += lAltezza
                lAlt += lAltezza
                ' Panels other than pnFitt push the controls below them down inside pnInfo; pnFitt
                ' instead grows pnInfoBus and records its new height in lHInfoBus.
                If pnCon.Name <> "pnFitt" Then
                    Call SpostaControlli(pnCon.Top, lAltezza)
                Else
                    pnInfoBus.Height += lAltezza
                    lHInfoBus = pnInfoBus.Height
                End If
            End If

            'Controlli sulle Label aggiunte nel Panel.
            If pnCon.Name <> "pnFitt" Then
                ttLabel.SetToolTip(lblAppoggio, strEmail)
                AddHandler lblAppoggio.MouseClick, AddressOf Contatti_MouseClick
                AddHandler lblAppoggio.DoubleClick, AddressOf Contatto_DoubleClick
            Else
                AddHandler lblAppoggio.MouseClick, AddressOf Riferimenti_MouseClick
            End If
            lblAppoggio.Left = lDim
            lblAppoggio.Top = lAlt
            'Incremento della dimensione.
            lDim = lDim + lblAppoggio.Width
        Catch ex As Exception
            Dim strRis As String
            strRis = GestError(ex, Me, "")
        End Try

    End Function
    ''' <summary>
    ''' Starts the attachment thread and returns True at once, before any attachment is drawn.
    ''' lAltezza is copied to lAltezzaThread because the thread callbacks cannot receive it, and the
    ''' flags are reset so results from a previous e-mail do not carry over. On an exception the
    ''' error goes to GestError and the function returns its default False.
    ''' </summary>
    Public Overridable Function CreaAllegati(ByRef lAltezza As Integer) As Boolean
        Try
            'Chiamo l'evento che visualizza gli allegati.
            lAltezzaThread = lAltezza
            bError = False
            bAllegatoPresente = False
            oThread = New System.Threading.Thread(AddressOf ThreadAllegati)
            ' The table is passed as Object to match the thread's parameterized start signature.
            oThread.Start(dsVmai.Tables("EMAILALL"))

            Return True
        Catch ex As Exception
            Dim strRis As String
            strRis = GestError(ex, Me, "")
        End Try

    End Function
    ''' <summary>
    ''' Runs off the UI thread, so every control change goes through Me.Invoke. Invoke waits for the
    ''' delegate to finish, so strNomeFile and lIdMailAllegata are read by the callback before the
    ''' next row overwrites them.
    ''' </summary>
    Public Overridable Sub ThreadAllegati(ByVal oTable As Object)
        Dim odata As DataTable = oTable
        Dim bDecodificato As Boolean = False
        Try
            'apro delle delegate:
            Dim oDelAllegato As New TDelegate(AddressOf AggiungiAllegato)
            Dim oDelEmailAllegata As New TDelegate(AddressOf AggiungiEmailAllegata)
            Dim oDelVisualizzaAllegati As New TDelegate(AddressOf VisualizzaAllegati)

            ' Resets the horizontal cursor of pnAllegati; rows with a non-empty ema_cid are not
            ' listed.
            lDimAll = 0
            Dim idx As Integer
            For idx = 0 To odata.Rows.Count - 1
                With odata.Rows(idx)
                    If NTSCStr(.Item("ema_cid")).Trim = "" Then
                        bAllegatoPresente = True
                        ' Name format "<BNET_EMAIL_ALLEGATA_n>": the number starts at the fixed
                        ' offset 21 and ends at the first ">". Example: "<BNET_EMAIL_ALLEGATA_12>"
                        ' has ">" at 23, so Substring(21, 2) gives "12". The marker must therefore
                        ' open the name.
                        If NTSCStr(.Item("ema_nomf")).IndexOf("<BNET_EMAIL_ALLEGATA_") > -1 Then
                            lIdMailAllegata = NTSCInt(NTSCStr(.Item("ema_nomf")).Substring("<BNET_EMAIL_ALLEGATA_".Length, NTSCStr(.Item("ema_nomf")).IndexOf(">") - "<BNET_EMAIL_ALLEGATA_".Length))
                            Me.Invoke(oDelEmailAllegata)
                        Else
                            'Verifico se il file è stato decodificato.
                            bDecodificato = False

                            'Trimmo il nome del file e se contiene " allora prendo solo la prima parte.
                            strNomeFile = NTSCStr(.Item("ema_nomf")).Trim()
                            ' Keeps only the text between the first pair of quotes: 'x "a b.pdf"'
                            ' splits into "x ", "a b.pdf" and "", and index 1 is taken.
                            If strNomeFile.IndexOf("""") > -1 Then
                                Dim strSplit() As String
                                strSplit = strNomeFile.Split(""""c)
                                strNomeFile = strSplit(1)
                            End If

                            'Modifico l'eventuale punto di domanda in spazio.
                            strNomeFile = strNomeFile.Replace("?", " ")

                            ' A failed decode leaves the whole loop, so VisualizzaAllegati is not
                            ' called and the panels keep their previous visibility.
                            If Not oCleVmai.DecodificaAllegato(NTSCStr(.Item("ema_folder")), NTSCStr(.Item("ema_riga")), strNomeFile, bDecodificato) Then
                                'Se qualcosa non è andato a buon fine non visualizzo gli allegati.
                                Exit Sub
                            End If

                            Me.Invoke(oDelAllegato)
                        End If
                    End If
                End With
            Next
            Me.Invoke(oDelVisualizzaAllegati)

        Catch ex As System.Threading.ThreadAbortException
            'Gestisco l'eccezione di chiusura del thread.
        Catch ex As Exception
            Dim strRis As String
            strRis = GestError(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Draws the attachment in strNomeFile as a 20x20 icon plus a "name (size KB)" label at the
    ''' cursor lDimAll/lAltAll. When bError is set nothing is drawn and bShow is raised, so
    ''' VisualizzaAllegati shows the folder access message once at the end.
    ''' </summary>
    Public Overridable Sub AggiungiAllegato()
        Dim mypic As New NTSPictureBox
        Dim lblApp As New NTSLabel
        Dim oIcoAss As Icon
        Dim lTmp As Integer
        Dim strPercorso As String

        Try
            If Not bError Then
                ' Skips names whose full path resolves outside the allegati folder of the current
                ' strCartellaID, such as names containing "..\".
                If Not PercorsoInCartella(oApp.Dir & "\allegati\" & oCleVmai.strCartellaID, oApp.Dir & "\allegati\" & oCleVmai.strCartellaID & "\" & strNomeFile) Then
                    Exit Sub
                End If
                If Not System.IO.File.Exists(oApp.Dir & "\allegati\" & oCleVmai.strCartellaID & "\" & strNomeFile) Then
                    Exit Sub
                End If

                Dim oFile As New FileInfo(oApp.Dir & "\allegati\" & oCleVmai.strCartellaID & "\" & strNomeFile)
                ' Size shown in KB is the byte length divided by 1024, converted by NTSCInt.
                Dim lDim As Integer = NTSCInt(oFile.Length / 1024)

                Try
                    'In questo modo ottengo l'icona associata al formato.
                    strPercorso = oApp.Dir & "\allegati\" & oCleVmai.strCartellaID & "\" & strNomeFile
                    lTmp = 0
                    ' ToBitmap copies the image, so the native icon handle can be released with
                    ' DestroyIcon right after.
                    Dim hIcona As IntPtr = ExtractAssociatedIcon(Me.Handle, strPercorso, lTmp)
                    oIcoAss = Icon.FromHandle(hIcona)

                    pnAllegati.Controls.Add(mypic)
                    mypic.Image = oIcoAss.ToBitmap()
                    DestroyIcon(hIcona)
                    mypic.Size = New System.Drawing.Size(20, 20)
                    mypic.Top = lAltAll
                Catch ex As Exception
                    pnAllegati.Controls.Add(mypic)
                    mypic.Size = New System.Drawing.Size(20, 20)
                    mypic.Top = lAltAll
                End Try

                'Setto il tag dell'immagine per:
                mypic.Tag = oApp.Dir & "\allegati\" & oCleVmai.strCartellaID & "\" & strNomeFile

                'Gestisco gli eventi sull'immagine.
                AddHandler mypic.DoubleClick, AddressOf Allegato_DoubleClick
                AddHandler mypic.MouseClick, AddressOf File_MouseClick
                AddHandler mypic.MouseMove, AddressOf File_MouseMove

                mypic.Left = lDimAll
                pnAllegati.Controls.Add(lblApp)
                lblApp.Text = strNomeFile & " (" & lDim & " KB)"
                lblApp.AutoSize = True
                ' The 20 reserves the icon slot left of the label. Example: panel 400, lDimAll
                ' 350, label 60 gives 430 > 400, so a new row starts: the panel and lAltAll grow
                ' by lAltezzaThread + 2, and the icon moves to x 0 and 17 px lower.
                If lDimAll + lblApp.Width + 20 > pnAllegati.Width Then
                    lDimAll = 0
                    pnAllegati.Height += lAltezzaThread + 2
                    lAltAll += lAltezzaThread + 2
                    mypic.Left = 0
                    mypic.Top += 17
                    ' The +3 keeps pnAllegati itself, whose Top equals pnAllegati.Top, out of the
                    ' controls that SpostaControlli moves.
                    SpostaControlli(pnAllegati.Top + 3, lAltezzaThread + 2)
                End If
                lblApp.Left = lDimAll + 20
                ' The 4 px offset lines the label text up with the 20 px icon beside it.
                lblApp.Top = lAltAll + 4

                lblApp.Tag = oApp.Dir & "\allegati\" & oCleVmai.strCartellaID & "\" & strNomeFile
                AddHandler lblApp.DoubleClick, AddressOf Allegato_DoubleClick
                AddHandler lblApp.MouseClick, AddressOf File_MouseClick
                AddHandler lblApp.MouseMove, AddressOf File_MouseMove

                lDimAll += (lblApp.Width + 20)
            Else
                bShow = True
            End If
        Catch ex As Exception
            Dim strRis As String
            strRis = GestError(ex, Me, "")
        End Try

    End Sub
    ''' <summary>
    ''' Both paths are made absolute and the base gets one trailing separator, so "...\allegati\12"
    ''' does not match "...\allegati\123\f.txt". Comparison ignores case, and any path error counts
    ''' as outside.
    ''' </summary>
    Private Function PercorsoInCartella(ByVal strBase As String, ByVal strPercorso As String) As Boolean
        Try
            Dim strBaseFull As String = Path.GetFullPath(strBase).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim strFull As String = Path.GetFullPath(strPercorso)
            Return strFull.StartsWith(strBaseFull, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Looks up the nested e-mail whose key combines em_idmsgserver, "_rfc822_", em_id and
    ''' lIdMailAllegata, and lists it with a fixed icon and its subject. No row found, or a failed
    ''' lookup, adds nothing.
    ''' </summary>
    Public Overridable Sub AggiungiEmailAllegata()
        Dim dtEmailAllegata As New DataTable
        Dim lblApp As New NTSLabel
        Dim myPic As New NTSPictureBox
        Try

            Dim oDaRow As DataRow = dsVmai.Tables("EMAILS").Rows(0)
            If Not oCleVmai.CercaEmailAllegata(NTSCStr(oDaRow("codditt")), NTSCStr(oDaRow("em_idmsgserver")) & "_rfc822_" & NTSCStr(oDaRow("em_id")) & "_" & lIdMailAllegata, dtEmailAllegata) Then
                Exit Sub
            Else
                oDaRow = Nothing
                If dtEmailAllegata.Rows.Count = 0 Then
                    Exit Sub
                End If
            End If


            Try
                pnAllegati.Controls.Add(myPic)
                myPic.Image = Image.FromFile(oApp.ChildImageDir & "\emailallegato.gif")
                myPic.Size = New System.Drawing.Size(20, 20)
                myPic.Top = lAltAll
            Catch ex As Exception
                pnAllegati.Controls.Add(myPic)
                myPic.Size = New System.Drawing.Size(20, 20)
                myPic.Top = lAltAll
            End Try


            'Setto il tag dell'immagine per:
            myPic.Tag = "EMAIL:" & NTSCStr(dtEmailAllegata.Rows(0)("em_id"))

            'Gestisco gli eventi sull'immagine.
            AddHandler myPic.DoubleClick, AddressOf Allegato_DoubleClick

            myPic.Left = lDimAll
            pnAllegati.Controls.Add(lblApp)
            lblApp.Text = NTSCStr(dtEmailAllegata.Rows(0)("em_oggetto"))
            If lblApp.Text = "" Then lblApp.Text = oApp.Tr(Me, 130554420233782807, "(Nessun oggetto)")
            lblApp.AutoSize = True
            If lDimAll + lblApp.Width + 20 > pnAllegati.Width Then
                lDimAll = 0
                pnAllegati.Height += lAltezzaThread + 2
                lAltAll += lAltezzaThread + 2
                myPic.Left = 0
                myPic.Top += 17
                SpostaControlli(pnAllegati.Top + 3, lAltezzaThread + 2)
            End If
            lblApp.Left = lDimAll + 20
            lblApp.Top = lAltAll + 4

            lblApp.Tag = "EMAIL:" & NTSCStr(dtEmailAllegata.Rows(0)("em_id"))
            AddHandler lblApp.DoubleClick, AddressOf Allegato_DoubleClick

            lDimAll += (lblApp.Width + 20)

        Catch ex As Exception
            Dim strRis As String
            strRis = GestError(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Called once after the loop: reports the folder error if any file was skipped, then hides the
    ''' attachment area when no row qualified.
    ''' </summary>
    Public Overridable Sub VisualizzaAllegati()
        Try
            If bShow Then oApp.MsgBoxErr(oApp.Tr(Me, 129132053015799506, "Impossibile accedere alla cartella degli allegati:|" & vbCrLf & oCleVmai.strAllegatiDir & "\allegati\" & vbCrLf & "|Verificare che sia presente e che si disponga degli accessi in lettura e scrittura." & vbCrLf & "Alcuni degli allegati e delle immagini dell'e-mail non saranno visualizzati."))
            If Not bAllegatoPresente Then
                lbAllegati.Visible = False
                pnAllegati.Visible = False
                ' -25 moves the controls below up by 25 px and shrinks pnInfo by the same amount,
                ' closing the gap left by the hidden panel.
                lAltAll = -25
                SpostaControlli(pnAllegati.Top + 3, lAltAll)
            Else
                lbAllegati.Visible = True
                pnAllegati.Visible = True
            End If
        Catch ex As Exception
            Dim strRis As String
            strRis = GestError(ex, Me, "")
        End Try

    End Sub
    ''' <summary>
    ''' Moves down by lDim every pnInfo control whose Top is strictly greater than lPos, then grows
    ''' pnInfo by lDim; a negative lDim moves them up and shrinks it.
    ''' </summary>
    Public Overridable Sub SpostaControlli(ByVal lPos As Integer, ByVal lDim As Integer)
        Try
            Dim i As Integer
            'Ciclo su tutti i controlli dentro il pannello pnInfo.
            For i = 0 To pnInfo.Controls.Count - 1
                'Verifico la posizione e modifico.
                If pnInfo.Controls(i).Top > lPos Then
                    pnInfo.Controls(i).Top += lDim
                End If
            Next

            'Incremento la dimensione del pannello.
            pnInfo.Height += lDim
        Catch ex As Exception
            Dim strRis As String
            strRis = GestError(ex, Me, "")
        End Try

    End Sub
    ''' <summary>
    ''' Only about:blank and internal ieframe.dll pages load in the viewer; every other navigation
    ''' is cancelled, and only http, https and mailto links are handed to NTSProcessStart.
    ''' </summary>
    Public Overridable Sub wbEmail_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles wbEmail.Navigating
        Try
            'Impedisco l'apertura dei link presenti nella email
            If e.Url.AbsoluteUri() <> "about:blank" And e.Url.AbsoluteUri().IndexOf("ieframe.dll") = -1 Then
                'Apro con il browser predefinito solo i link web (http, https, mailto) presenti nella email; file e altri schemi non si aprono
                If e.Url.Scheme = Uri.UriSchemeHttp Or e.Url.Scheme = Uri.UriSchemeHttps Or e.Url.Scheme = Uri.UriSchemeMailto Then oParent.NTSProcessStart(e.Url.ToString(), "")
                e.Cancel = True
            End If
        Catch ex As Exception
            Dim strRis As String
            strRis = GestError(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Tag is either "EMAIL:&lt;id&gt;" or a full file path. A path such as "C:\x\f.pdf" splits on
    ''' ":" into "C" first, so it never matches "EMAIL" and goes to AvviaFile.
    ''' </summary>
    Public Overridable Sub Allegato_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim oCallParams As CLE__CLDP
        Try
            If sender.GetType().Name = "NTSLabel" Then
                If CType(sender, NTSLabel).Tag.ToString.Split(":"c)(0) = "EMAIL" Then
                    oCallParams = New CLE__CLDP
                    oCallParams.dPar1 = NTSCInt(CType(sender, NTSLabel).Tag.ToString.Split(":"c)(1))
                    oCallParams.bPar1 = True
                    oCallParams.bPar2 = True
                    oCallParams.bPar3 = True
                    oCallParams.bPar4 = True
                    oCallParams.bPar5 = True
                    oCallParams.strPar2 = "S"
                    ' Opens the viewer child with the nested e-mail id in dPar1, for the company
                    ' of the first EMAILS row.
                    oMenu.RunChild("SytaVan", "FRMEMVMAI", oApp.Tr(Me, 128931504629843750, "Visualizza e-mail"), NTSCStr(dsVmai.Tables("EMAILS").Rows(0).Item("codditt")), "", "BNEMVMAI", oCallParams, "", False, True)
                Else
                    oCleVmai.AvviaFile(CType(sender, NTSLabel).Tag.ToString)
                End If
            ElseIf sender.GetType().Name = "NTSPictureBox" Then
                If CType(sender, NTSPictureBox).Tag.ToString.Split(":"c)(0) = "EMAIL" Then
                    oCallParams = New CLE__CLDP
                    oCallParams.dPar1 = NTSCInt(CType(sender, NTSPictureBox).Tag.ToString.Split(":"c)(1))
                    oCallParams.bPar1 = True
                    oCallParams.bPar2 = True
                    oCallParams.bPar3 = True
                    oCallParams.bPar4 = True
                    oCallParams.bPar5 = True
                    oCallParams.strPar2 = "S"
                    oMenu.RunChild("SytaVan", "FRMEMVMAI", oApp.Tr(Me, 129180596779218750, "Visualizza e-mail"), NTSCStr(dsVmai.Tables("EMAILS").Rows(0).Item("codditt")), "", "BNEMVMAI", oCallParams, "", False, True)
                Else
                    oCleVmai.AvviaFile(CType(sender, NTSPictureBox).Tag.ToString)
                End If
            End If

        Catch ex As Exception
            Dim strRis As String
            strRis = GestError(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Tag holds the row index set in PosizionaACc; it is stored in lContatto before ApriInvioEmail
    ''' runs.
    ''' </summary>
    Public Overridable Sub Contatto_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            lContatto = NTSCInt(CType(sender, NTSLabel).Tag)
            ApriInvioEmail()
        Catch ex As Exception
            Dim strRis As String
            strRis = GestError(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Setting the submenu also copies its Manager to the popup, or clears it for Nothing, and
    ''' gives the popup a default name if it has none.
    ''' </summary>
    Public Property NTSMenuContextFile() As NTSBarSubItem
        Get
            Return mnuPopFile.NTSSubMenuItem
        End Get
        Set(ByVal v As NTSBarSubItem)
            mnuPopFile.NTSSubMenuItem = v
            If Not (v Is Nothing) Then
                mnuPopFile.Manager = v.Manager
            Else
                mnuPopFile.Manager = Nothing
            End If
            If mnuPopFile.Name = "" Then
                mnuPopFile.Name = "NTSContextMenuFile"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows the file menu at the current mouse position.
    ''' </summary>
    Public Sub NTSShowContextMenuFile()
        If Not mnuPopFile Is Nothing Then
            mnuPopFile.ShowPopup(New Drawing.Point(Windows.Forms.Cursor.Position.X, Windows.Forms.Cursor.Position.Y))
        End If
    End Sub

    ''' <summary>
    ''' On right-click, stores the clicked item's Tag in strFilePath for the context menu commands,
    ''' then shows the menu.
    ''' </summary>
    Public Overridable Sub File_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                If sender.GetType().Name = "NTSLabel" Then
                    strFilePath = CType(sender, NTSLabel).Tag.ToString
                ElseIf sender.GetType().Name = "NTSPictureBox" Then
                    strFilePath = CType(sender, NTSPictureBox).Tag.ToString
                End If
                NTSShowContextMenuFile()
            End If
        Catch ex As Exception
            Dim strRis As String
            strRis = GestError(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same wiring as NTSMenuContextFile, for the contact popup.
    ''' </summary>
    Public Property NTSMenuContextContatti() As NTSBarSubItem
        Get
            Return mnuPopContatti.NTSSubMenuItem
        End Get
        Set(ByVal v As NTSBarSubItem)
            mnuPopContatti.NTSSubMenuItem = v
            If Not (v Is Nothing) Then
                mnuPopContatti.Manager = v.Manager
            Else
                mnuPopContatti.Manager = Nothing
            End If
            If mnuPopContatti.Name = "" Then
                mnuPopContatti.Name = "NTSContextMenuContatti"
            End If
        End Set
    End Property

    Public Sub NTSShowContextMenuContatti()
        If Not mnuPopContatti Is Nothing Then
            mnuPopContatti.ShowPopup(New Drawing.Point(Windows.Forms.Cursor.Position.X, Windows.Forms.Cursor.Position.Y))
        End If
    End Sub

    ''' <summary>
    ''' On right-click, a label's Tag is stored in lContatto; the menu is shown for any sender type.
    ''' </summary>
    Public Overridable Sub Contatti_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                If sender.GetType().Name = "NTSLabel" Then
                    lContatto = NTSCInt(CType(sender, NTSLabel).Tag)
                End If
                NTSShowContextMenuContatti()
            End If
        Catch ex As Exception
            Dim strRis As String
            strRis = GestError(ex, Me, "")
        End Try
    End Sub

End Class
