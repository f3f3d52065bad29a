' Reloads the estimates list into DataGrid1. It first fills the shared ArrayQUO table with each
' column's database name, header, visibility, alignment and format. It then gives each column a
' display position and width, either read from per-user files or saved from the current layout.
' One loop over those positions builds both the SELECT list in SQLQueryQUO and the grid's column
' styles, so the result columns and the style columns come out in the same order. Foreign keys are
' replaced by readable labels through correlated subqueries, and the fetched table is exposed
' through the shared DataView dvQUO. Around the reload it sets the cursor, some button states, the
' toolbar and the current cell.
Partial Public Class OutlookForm
    Inherits System.Windows.Forms.Form

    '************************************************************************************************
    '* Procedure qui va chercher les nouvelles données et met à jour le dataGrid                    *
    '* Gère l'affichage des colonnes dans le DataGrid (taille, position, masquage...                *
    '************************************************************************************************
    Friend Sub OpenGestData(ByVal PositionsAleadySet As Boolean)
        ' PositionsAleadySet chooses where the layout comes from. When False, positions and widths
        ' are read from the .inf files. When True, the existing layout is written out through
        ' StoreColumnsPositions and StoreColumnsWidths and not reloaded.
        Dim SQLQueryTemp As String
        Dim Virgule As String
        Dim ColonneN As Long
        Dim ColonneTemp As Long
        Dim OrdreBalayage As Integer
        Dim Hdl As System.IO.StreamReader
        Dim Adapter As MySql.Data.MySqlClient.MySqlDataAdapter
        Dim MyCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim TableQuotation As DataTable
        ' These defaults (row 0, column 1) are the cell the grid is moved back to at the end when
        ' the current cell cannot be read here.
        Dim CurrentRow As Integer = 0
        Dim CurrentCol As Integer = 1
        Dim RowCounter As Integer = 0
        Dim CancelSwitch As Boolean = False
        Dim ts As DataGridTableStyle
        Dim cs As HeaderAndDataAlignColumn
        Dim MaxColumn As Integer
        Dim NumberOfCurrentDisplayedColumns As Integer

        ' The wait cursor is reset to Default at the end, or just before an exception from the
        ' data load is rethrown.
        Cursor = Cursors.WaitCursor

        ' MaxColumn is the last ArrayQUO index in use: 38 covers the base columns 0 to 38, and 51
        ' adds the extended columns 39 to 51. Every column loop below runs from 0 to MaxColumn
        ' inclusive, so it covers 39 or 52 entries.
        MaxColumn = IIf(GLB_ShowExtendedFields, 51, 38)

        'initialisations
        MyCommand = New MySql.Data.MySqlClient.MySqlCommand
        ' The adapter and the table are created again on each call. The new table becomes the only
        ' source of the new dvQUO.
        Adapter = New MySql.Data.MySqlClient.MySqlDataAdapter
        TableQuotation = New DataTable

        ' Button states while the estimates list is shown: Bilans and Filtres are enabled, Devis
        ' is disabled.
        Bilans.Enabled = True
        Devis.Enabled = False
        Filtres.Enabled = True

        'Mémorisation de la cellule courante du DataGrid
        Try
            ' Reading the current cell sits inside Try. Any failure leaves the defaults above, and
            ' the grid is repositioned to them later.
            CurrentRow = DataGrid1.CurrentCell.RowNumber
            CurrentCol = DataGrid1.CurrentCell.ColumnNumber
        Catch ex As Exception
        End Try

        '*****************************************************************
        '* Définition des colonnes dans l'ordre où elles sont disponibles *
        '*****************************************************************
        ArrayQUO(0).Name = "quo_index"
        ' In each ArrayQUO entry, Name is both the SQL column or alias and the grid MappingName.
        ' ShownName is the header. Hidden keeps the column in the query but gives it zero width.
        ' Alignement and Format are copied to the column style. The array index identifies the
        ' column in the .inf files, where line i belongs to ArrayQUO(i). Display order is set
        ' separately by Position.
        ArrayQUO(0).Hidden = True
        ArrayQUO(0).ShownName = ""
        ArrayQUO(0).Alignement = 2
        ArrayQUO(0).Format = ""
        ArrayQUO(0).BackColor = SystemColors.Window

        ArrayQUO(1).Name = "quo_customerindex"
        ArrayQUO(1).Hidden = False
        ArrayQUO(1).ShownName = "Client"
        ArrayQUO(1).Alignement = 2
        ArrayQUO(1).Format = ""
        ArrayQUO(1).BackColor = SystemColors.Window

        ArrayQUO(2).Name = "quo_whoownlevel1"
        ArrayQUO(2).ShownName = "Hiérarchie"
        ' quo_whoownlevel1 stays hidden, but the branch filter on the final query and the
        ' quo_workgroup label lookup both use it.
        ArrayQUO(2).Hidden = True
        ArrayQUO(2).Alignement = 2
        ArrayQUO(2).Format = ""
        ArrayQUO(2).BackColor = SystemColors.Window

        ArrayQUO(3).Name = "quo_apparentnumber"
        ArrayQUO(3).Hidden = False
        ' A CrLf inside ShownName splits the header over two lines in the grid.
        ArrayQUO(3).ShownName = "Numéro" & ControlChars.CrLf & "de projet"
        ArrayQUO(3).Alignement = 2
        ArrayQUO(3).Format = ""
        ArrayQUO(3).BackColor = SystemColors.Window

        ArrayQUO(4).Name = "quo_creationdate"
        ArrayQUO(4).Hidden = False
        ArrayQUO(4).ShownName = "date de" & ControlChars.CrLf & "création"
        ArrayQUO(4).Alignement = 2
        ' Date columns use a day/month/two-digit-year format.
        ArrayQUO(4).Format = "dd/MM/yy"
        ArrayQUO(4).BackColor = SystemColors.Window

        ArrayQUO(5).Name = "quo_bounddate"
        ArrayQUO(5).Hidden = False
        ArrayQUO(5).ShownName = "Date de" & ControlChars.CrLf & "réponse"
        ArrayQUO(5).Alignement = 2
        ArrayQUO(5).Format = "dd/MM/yy"
        ArrayQUO(5).BackColor = SystemColors.Window

        ArrayQUO(6).Name = "quo_projectkindnumber"
        ArrayQUO(6).Hidden = False
        ArrayQUO(6).ShownName = "Type de" & ControlChars.CrLf & "projet"
        ArrayQUO(6).Alignement = 2
        ArrayQUO(6).Format = ""
        ArrayQUO(6).BackColor = SystemColors.Window

        ArrayQUO(7).Name = "quo_title"
        ArrayQUO(7).Hidden = False
        ArrayQUO(7).ShownName = "Libellé" & ControlChars.CrLf & "du projet"
        ArrayQUO(7).Alignement = 2
        ArrayQUO(7).Format = ""
        ArrayQUO(7).BackColor = SystemColors.Window

        ArrayQUO(8).Name = "quo_visiblestate"
        ArrayQUO(8).Hidden = False
        ArrayQUO(8).ShownName = "Révision"
        ArrayQUO(8).Alignement = 2
        ArrayQUO(8).Format = ""
        ArrayQUO(8).BackColor = SystemColors.Window

        ArrayQUO(9).Name = "quo_comment"
        ArrayQUO(9).Hidden = True
        ArrayQUO(9).ShownName = "Commentaire"
        ArrayQUO(9).Alignement = 2
        ArrayQUO(9).Format = ""
        ArrayQUO(9).BackColor = SystemColors.Window

        ArrayQUO(10).Name = "quo_lastciphernumber"
        ArrayQUO(10).Hidden = False
        ArrayQUO(10).ShownName = "Responsable" & ControlChars.CrLf & "d'affaire"
        ArrayQUO(10).Alignement = 2
        ArrayQUO(10).Format = ""
        ArrayQUO(10).BackColor = SystemColors.Window

        ArrayQUO(11).Name = "quo_lastresult"
        ArrayQUO(11).Hidden = False
        ArrayQUO(11).ShownName = "Résultat"
        ArrayQUO(11).Alignement = 2
        ArrayQUO(11).Format = ""
        ArrayQUO(11).BackColor = SystemColors.Window

        ArrayQUO(12).Name = "quo_lastamount"
        ArrayQUO(12).Hidden = False
        If Not GLB_ShowExtendedFields Then
            ArrayQUO(12).ShownName = "Montant"
        Else
            ArrayQUO(12).ShownName = "Montant" & ControlChars.CrLf & "de l'offre"
        End If
        ' Amount and margin columns use alignment value 1, while the text and date columns use 2.
        ArrayQUO(12).Alignement = 1
        ' GLB_RoundedLevel sets the decimals of the amount. Level 1 keeps two decimals and level 2
        ' keeps one; level 3 or any other value keeps none. For example, 1234.567 shows as
        ' 1,234.57 at level 1 and 1,235 at level 3, with separators following the current culture.
        Select Case GLB_RoundedLevel
            Case 1
                ArrayQUO(12).Format = "#,##0.00"
            Case 2
                ArrayQUO(12).Format = "#,##0.0"
            Case 3
                ArrayQUO(12).Format = "#,##0"
            Case 4
                ArrayQUO(12).Format = "#,##0"
            Case 5
                ArrayQUO(12).Format = "#,##0"
            Case 6
                ArrayQUO(12).Format = "#,##0"
            Case Else
                ArrayQUO(12).Format = "#,##0"
        End Select
        ArrayQUO(12).BackColor = SystemColors.Window

        ArrayQUO(13).Name = "quo_lastcurrency"
        ArrayQUO(13).Hidden = False
        ArrayQUO(13).ShownName = "Monnaie"
        ArrayQUO(13).Alignement = 2
        ArrayQUO(13).Format = ""
        ArrayQUO(13).BackColor = SystemColors.Window

        ArrayQUO(14).Name = "quo_lastpath"
        ArrayQUO(14).Hidden = False
        ArrayQUO(14).ShownName = "Chemin du" & ControlChars.CrLf & "fichier"
        ' quo_lastpath and quo_free1 to quo_free4 set no Alignement or Format here. They therefore
        ' keep whatever values those fields of the shared array already hold.
        ArrayQUO(14).BackColor = SystemColors.Window

        ArrayQUO(15).Name = "quo_consultkind"
        ArrayQUO(15).Hidden = False
        ArrayQUO(15).ShownName = "Type de" & ControlChars.CrLf & "consultation"
        ArrayQUO(15).Alignement = 2
        ArrayQUO(15).Format = ""
        ArrayQUO(15).BackColor = SystemColors.Window

        ArrayQUO(16).Name = "quo_doit"
        ArrayQUO(16).Hidden = False
        ArrayQUO(16).ShownName = "Etudié ?"
        ArrayQUO(16).Alignement = 2
        ArrayQUO(16).Format = ""
        ArrayQUO(16).BackColor = SystemColors.Window

        ArrayQUO(17).Name = "quo_competitors"
        ArrayQUO(17).Hidden = True
        ArrayQUO(17).ShownName = ""
        ArrayQUO(17).Alignement = 2
        ArrayQUO(17).Format = ""
        ArrayQUO(17).BackColor = SystemColors.Window

        ArrayQUO(18).Name = "quo_foreman"
        ArrayQUO(18).Hidden = False
        ArrayQUO(18).ShownName = "Maître" & ControlChars.CrLf & "d'oeuvre"
        ArrayQUO(18).Alignement = 2
        ArrayQUO(18).Format = ""
        ArrayQUO(18).BackColor = SystemColors.Window

        ArrayQUO(19).Name = "quo_whogotit"
        ArrayQUO(19).Hidden = False
        ArrayQUO(19).ShownName = "Adjudicataire"
        ArrayQUO(19).Alignement = 2
        ArrayQUO(19).Format = ""
        ArrayQUO(19).BackColor = SystemColors.Window

        ArrayQUO(20).Name = "quo_attrib"
        ArrayQUO(20).Hidden = False
        ArrayQUO(20).ShownName = "Cause" & ControlChars.CrLf & "d'attribution"
        ArrayQUO(20).Alignement = 2
        ArrayQUO(20).Format = ""
        ArrayQUO(20).BackColor = SystemColors.Window

        ArrayQUO(21).Name = "quo_free1"
        ArrayQUO(21).Hidden = False
        ArrayQUO(21).ShownName = "Champ libre 1"
        ArrayQUO(21).BackColor = SystemColors.Window

        ArrayQUO(22).Name = "quo_free2"
        ArrayQUO(22).Hidden = False
        ArrayQUO(22).ShownName = "Champ libre 2"
        ArrayQUO(22).BackColor = SystemColors.Window

        ArrayQUO(23).Name = "quo_free3"
        ArrayQUO(23).Hidden = False
        ArrayQUO(23).ShownName = "Champ libre 3"
        ArrayQUO(23).BackColor = SystemColors.Window

        ArrayQUO(24).Name = "quo_free4"
        ArrayQUO(24).Hidden = False
        ArrayQUO(24).ShownName = "Champ libre 4"
        ArrayQUO(24).BackColor = SystemColors.Window

        ArrayQUO(25).Name = "quo_contactincustomer"
        ArrayQUO(25).Hidden = False
        ArrayQUO(25).ShownName = "Contact" & ControlChars.CrLf & "client"
        ArrayQUO(25).Alignement = 2
        ArrayQUO(25).Format = ""
        ArrayQUO(25).BackColor = SystemColors.Window

        ArrayQUO(26).Name = "quo_contactinforeman"
        ArrayQUO(26).Hidden = False
        ArrayQUO(26).ShownName = "Contact" & ControlChars.CrLf & "maître d'oeuvre"
        ArrayQUO(26).Alignement = 2
        ArrayQUO(26).Format = ""
        ArrayQUO(26).BackColor = SystemColors.Window

        ArrayQUO(27).Name = "quo_be"
        ArrayQUO(27).Hidden = False
        ArrayQUO(27).ShownName = "Bureau" & ControlChars.CrLf & "d'études"
        ArrayQUO(27).Alignement = 2
        ArrayQUO(27).Format = ""
        ArrayQUO(27).BackColor = SystemColors.Window

        ArrayQUO(28).Name = "quo_contactinbe"
        ArrayQUO(28).Hidden = False
        ArrayQUO(28).ShownName = "Contact" & ControlChars.CrLf & "B.E."
        ArrayQUO(28).Alignement = 2
        ArrayQUO(28).Format = ""
        ArrayQUO(28).BackColor = SystemColors.Window

        ArrayQUO(29).Name = "quo_inge"
        ArrayQUO(29).Hidden = False
        ArrayQUO(29).ShownName = "Architecte"
        ArrayQUO(29).Alignement = 2
        ArrayQUO(29).Format = ""
        ArrayQUO(29).BackColor = SystemColors.Window

        ArrayQUO(30).Name = "quo_contactininge"
        ArrayQUO(30).Hidden = False
        ArrayQUO(30).ShownName = "Contact" & ControlChars.CrLf & "architecte"
        ArrayQUO(30).Alignement = 2
        ArrayQUO(30).Format = ""
        ArrayQUO(30).BackColor = SystemColors.Window

        ArrayQUO(31).Name = "quo_lastcostengnumber"
        ArrayQUO(31).Hidden = False
        ArrayQUO(31).ShownName = "Responsable" & ControlChars.CrLf & "études"
        ArrayQUO(31).Alignement = 2
        ArrayQUO(31).Format = ""
        ArrayQUO(31).BackColor = SystemColors.Window

        ArrayQUO(32).Name = "quo_lastchguser"
        ArrayQUO(32).Hidden = False
        ArrayQUO(32).ShownName = "Mis à jour" & ControlChars.CrLf & "par"
        ArrayQUO(32).Alignement = 2
        ArrayQUO(32).Format = ""
        ArrayQUO(32).BackColor = SystemColors.Window

        ArrayQUO(33).Name = "quo_lastchgdate"
        ArrayQUO(33).Hidden = False
        ArrayQUO(33).ShownName = "Mis à jour" & ControlChars.CrLf & "le"
        ArrayQUO(33).Alignement = 2
        ArrayQUO(33).Format = "dd/MM/yy"
        ArrayQUO(33).BackColor = SystemColors.Window

        ArrayQUO(34).Name = "quo_workgroup"
        ArrayQUO(34).Hidden = False
        ArrayQUO(34).ShownName = "Groupe" & ControlChars.CrLf & "utilisateur"
        ArrayQUO(34).Alignement = 2
        ArrayQUO(34).Format = ""
        ArrayQUO(34).BackColor = SystemColors.Window

        ArrayQUO(35).Name = "quo_receiptdate"
        ArrayQUO(35).Hidden = False
        ArrayQUO(35).ShownName = "Dossier" & ControlChars.CrLf & "reçu le"
        ArrayQUO(35).Alignement = 2
        ArrayQUO(35).Format = "dd/MM/yy"
        ArrayQUO(35).BackColor = SystemColors.Window

        ArrayQUO(36).Name = "Customers_Zip"
        ' Customers_Zip and Customers_City are not read from estimates directly. They are aliases
        ' filled by subqueries on customers through quo_customerindex.
        ArrayQUO(36).Hidden = False
        ArrayQUO(36).ShownName = "C.P." & ControlChars.CrLf & "client"
        ArrayQUO(36).Alignement = 2
        ArrayQUO(36).Format = ""
        ArrayQUO(36).BackColor = SystemColors.Window

        ArrayQUO(37).Name = "Customers_City"
        ArrayQUO(37).Hidden = False
        ArrayQUO(37).ShownName = "Ville" & ControlChars.CrLf & "client"
        ArrayQUO(37).Alignement = 2
        ArrayQUO(37).Format = ""
        ArrayQUO(37).BackColor = SystemColors.Window

        ArrayQUO(38).Name = "Owner_Index"
        ' Owner_Index is hidden and falls into the standard branch of the query builder, so it is
        ' selected by that name as it stands.
        ArrayQUO(38).Hidden = True
        ArrayQUO(38).ShownName = "User Index"
        ArrayQUO(38).Alignement = 2
        ArrayQUO(38).Format = ""
        ArrayQUO(38).BackColor = SystemColors.Window

        'A partir d'ici, on a la possibilité d'avoir d'autres colonnes pas avant !

        If GLB_ShowExtendedFields Then
            ' These entries are only defined when GLB_ShowExtendedFields is set. Otherwise
            ' MaxColumn is 38, so entries 39 to 51 are never read from the files, queried or
            ' displayed.
            ArrayQUO(39).Name = "quo_foreignfield1"
            ArrayQUO(39).Hidden = False
            ArrayQUO(39).ShownName = "Code" & ControlChars.CrLf & "TIC"
            ArrayQUO(39).Alignement = 2
            ArrayQUO(39).Format = ""
            ArrayQUO(39).BackColor = SystemColors.Window

            ArrayQUO(40).Name = "quo_orderingdate"
            ArrayQUO(40).Hidden = False
            ArrayQUO(40).ShownName = "Date de" & ControlChars.CrLf & "commande"
            ArrayQUO(40).Alignement = 2
            ArrayQUO(40).Format = "dd/MM/yy"
            ArrayQUO(40).BackColor = SystemColors.Window

            ArrayQUO(41).Name = "quo_contractamount"
            ArrayQUO(41).Hidden = False
            ArrayQUO(41).ShownName = "Montant de" & ControlChars.CrLf & "la commande"
            ArrayQUO(41).Alignement = 1
            ' Same decimals rule as the offer amount: two decimals at level 1, one at level 2,
            ' none otherwise.
            Select Case GLB_RoundedLevel
                Case 1
                    ArrayQUO(41).Format = "#,##0.00"
                Case 2
                    ArrayQUO(41).Format = "#,##0.0"
                Case 3
                    ArrayQUO(41).Format = "#,##0"
                Case 4
                    ArrayQUO(41).Format = "#,##0"
                Case 5
                    ArrayQUO(41).Format = "#,##0"
                Case 6
                    ArrayQUO(41).Format = "#,##0"
                Case Else
                    ArrayQUO(41).Format = "#,##0"
            End Select
            ArrayQUO(41).BackColor = SystemColors.Window

            ArrayQUO(42).Name = "quo_expectedmargin"
            ArrayQUO(42).Hidden = False
            ArrayQUO(42).ShownName = "Marge" & ControlChars.CrLf & "prévue (%)"
            ArrayQUO(42).Alignement = 1
            ' Both margin columns always show two decimals, whatever GLB_RoundedLevel is.
            ArrayQUO(42).Format = "0.00"
            ArrayQUO(42).BackColor = SystemColors.Window

            ArrayQUO(43).Name = "quo_purchaseordernumber"
            ArrayQUO(43).Hidden = False
            ArrayQUO(43).ShownName = "Numéro de" & ControlChars.CrLf & "commande"
            ArrayQUO(43).Alignement = 2
            ArrayQUO(43).Format = ""
            ArrayQUO(43).BackColor = SystemColors.Window

            ArrayQUO(44).Name = "quo_projectbusinessnumber"
            ArrayQUO(44).Hidden = False
            ArrayQUO(44).ShownName = "Numéro" & ControlChars.CrLf & "d'affaire"
            ArrayQUO(44).Alignement = 2
            ArrayQUO(44).Format = ""
            ArrayQUO(44).BackColor = SystemColors.Window

            ArrayQUO(45).Name = "quo_ordered"
            ArrayQUO(45).Hidden = False
            ArrayQUO(45).ShownName = "Commande ?"
            ArrayQUO(45).Alignement = 2
            ArrayQUO(45).Format = ""
            ArrayQUO(45).BackColor = SystemColors.Window

            ArrayQUO(46).Name = "quo_freebinary1"
            ArrayQUO(46).Hidden = False
            ArrayQUO(46).ShownName = "Affaire" & ControlChars.CrLf & "sensible ?"
            ArrayQUO(46).Alignement = 2
            ArrayQUO(46).Format = ""
            ArrayQUO(46).BackColor = SystemColors.Window

            ArrayQUO(47).Name = "quo_freebinary2"
            ArrayQUO(47).Hidden = False
            ArrayQUO(47).ShownName = "Fond de" & ControlChars.CrLf & "commerce ?"
            ArrayQUO(47).Alignement = 2
            ArrayQUO(47).Format = ""
            ArrayQUO(47).BackColor = SystemColors.Window

            ArrayQUO(48).Name = "quo_freebinary3"
            ArrayQUO(48).Hidden = False
            ArrayQUO(48).ShownName = "P.V. de" & ControlChars.CrLf & "réception ?"
            ArrayQUO(48).Alignement = 2
            ArrayQUO(48).Format = ""
            ArrayQUO(48).BackColor = SystemColors.Window

            ArrayQUO(49).Name = "quo_expectedenddate"
            ArrayQUO(49).Hidden = False
            ArrayQUO(49).ShownName = "Réception" & ControlChars.CrLf & "prévue le"
            ArrayQUO(49).Alignement = 2
            ArrayQUO(49).Format = "dd/MM/yy"
            ArrayQUO(49).BackColor = SystemColors.Window

            ArrayQUO(50).Name = "quo_realenddate"
            ArrayQUO(50).Hidden = False
            ArrayQUO(50).ShownName = "Réception" & ControlChars.CrLf & "effectuée le"
            ArrayQUO(50).Alignement = 2
            ArrayQUO(50).Format = "dd/MM/yy"
            ArrayQUO(50).BackColor = SystemColors.Window

            ArrayQUO(51).Name = "quo_realmargin"
            ArrayQUO(51).Hidden = False
            ArrayQUO(51).ShownName = "Marge" & ControlChars.CrLf & "réelle (%)"
            ArrayQUO(51).Alignement = 1
            ArrayQUO(51).Format = "0.00"
            ArrayQUO(51).BackColor = SystemColors.Window
        End If

        '***************************************************************************
        '* Chargement des positions et des largeurs de colonnes depuis des fichiers *
        '***************************************************************************
        If Not PositionsAleadySet Then
            'Chargement des positions
            SQLQueryTemp = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Projects Monitor\ColumnsPositions.inf"
            ' Dir returns an empty string when the file is missing, which leads to the defaults.
            ' The file holds one integer per line, and line i is the Position of ArrayQUO(i), for
            ' MaxColumn+1 lines.
            If Dir(SQLQueryTemp) <> "" Then
                Try
                    Hdl = New System.IO.StreamReader(SQLQueryTemp)
                    For OrdreBalayage = 0 To MaxColumn
                        ' A missing or non-numeric line makes the conversion or the read throw.
                        ' The Catch then closes the reader and lets SetDefaultColumnsPositions
                        ' replace the positions.
                        ArrayQUO(OrdreBalayage).Position = CInt(Hdl.ReadLine())
                    Next
                    Hdl.Close()
                Catch ex As Exception
                    If Hdl IsNot Nothing Then Hdl.Close()
                    'ERREUR
                    SetDefaultColumnsPositions()
                End Try
            Else
                SetDefaultColumnsPositions()
            End If

            'Chargement des largeurs
            SQLQueryTemp = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Projects Monitor\ColumnsWidths.inf"
            ' The widths file has the same layout as the positions file, one value per ArrayQUO
            ' index. Read errors take the same fallback through SetDefaultColumnsPositions.
            If Dir(SQLQueryTemp) <> "" Then
                Try
                    Hdl = New System.IO.StreamReader(SQLQueryTemp)
                    For OrdreBalayage = 0 To MaxColumn
                        ArrayQUO(OrdreBalayage).Width = CLng(Hdl.ReadLine())
                    Next
                    Hdl.Close()
                Catch ex As Exception
                    If Hdl IsNot Nothing Then Hdl.Close()
                    'ERREUR
                    SetDefaultColumnsPositions()
                End Try
            Else
                SetDefaultColumnsPositions()
            End If
        Else
            ' The layout is already in place, so it is persisted so that the next load from the
            ' files sees it.
            StoreColumnsPositions()
            StoreColumnsWidths()
        End If

        ' CheckCompatiblePositions runs on whichever set of positions was chosen above. If it
        ' fails, the defaults replace them before the query is built.
        If CheckCompatiblePositions() = False Then
            SetDefaultColumnsPositions()
        End If

        ' ForceSafeWidths runs after every path above, so widths from a file, from the current
        ' layout or from the defaults all pass through it.
        ForceSafeWidths()

        '********************************************************
        '* Constitution de la requête de récupération des offres*
        '********************************************************

        'On ouvre la connection
        If Outl.ConnectionOpen(True) = True Then
            ' The query and the table style are built only when the connection opened. Otherwise
            ' the Else branch closes it and no new data is loaded.
            ts = New DataGridTableStyle
            NumberOfCurrentDisplayedColumns = 0
            CancelSwitch = False

            ' Each pass rebuilds the query text and the styles from the current positions.
            ' NumberOfCurrentDisplayedColumns counts how many positions from 0 to MaxColumn found
            ' an entry.
            Do Until NumberOfCurrentDisplayedColumns = MaxColumn
                'Initailisation Queries things...
                NumberOfCurrentDisplayedColumns = 0
                ' SQLQueryQUO is shared with other code and restarts from "SELECT " on each pass.
                ' Virgule is empty until the first column is added, so the list has no leading
                ' comma.
                SQLQueryQUO = "SELECT "
                Virgule = ""

                'On initialise la table des styles
                ts.GridColumnStyles.Clear()

                'Constitution de la chaine SQL en fonction de la position
                For ColonneTemp = 0 To MaxColumn
                    'on balaye chaque colonne
                    For ColonneN = 0 To MaxColumn
                        ' The outer loop walks the display positions and the inner loop finds the
                        ' first entry holding that position, so columns enter both the query and
                        ' the grid in position order. If entries 5 and 9 both hold position 6 and
                        ' no entry holds 7, position 6 adds only entry 5 and position 7 adds
                        ' nothing. The count is then one lower.
                        If ArrayQUO(ColonneN).Position = ColonneTemp Then
                            NumberOfCurrentDisplayedColumns = NumberOfCurrentDisplayedColumns + 1

                            ' A new style object is created for each matched column and added to
                            ' ts in position order.
                            cs = New HeaderAndDataAlignColumn

                            ' Lookup columns are replaced by scalar subqueries aliased with the
                            ' original name, so the result column still matches the MappingName
                            ' set below. IFNULL turns a missing match into an empty string, and
                            ' the customer shows as company followed by its number in brackets.
                            If ArrayQUO(ColonneN).Name = "quo_customerindex" Then
                                'Cas particulier où il faut récupérer le nom de l'entreprise
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT CONCAT(cli_company,' (',cli_number,')') FROM customers WHERE quo_customerindex = cli_index),'')) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "quo_contactincustomer" Then
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT forcus_contact_name FROM contactsincustomer WHERE quo_contactincustomer = forcus_index),'')) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "quo_attrib" Then
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT lwr_case FROM losswinreasons WHERE quo_attrib = lwr_index),'')) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "quo_projectkindnumber" Then
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT pro_projectkindname FROM projectkinds WHERE quo_projectkindnumber = pro_index),'')) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "quo_foreman" Then
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT CONCAT(for_company,' (',for_number,')') FROM foremen WHERE quo_foreman = for_index),'')) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "quo_contactinforeman" Then
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT forfor_contact_name FROM contactsinforeman WHERE quo_contactinforeman = forfor_index),'')) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "quo_be" Then
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT CONCAT(for_company,' (',for_number,')') FROM foremen WHERE quo_be = for_index),'')) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "quo_contactinbe" Then
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT forfor_contact_name FROM contactsinforeman WHERE quo_contactinbe = forfor_index),'')) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "quo_inge" Then
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT CONCAT(for_company,' (',for_number,')') FROM foremen WHERE quo_inge = for_index),'')) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "quo_contactininge" Then
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT forfor_contact_name FROM contactsinforeman WHERE quo_contactininge = forfor_index),'')) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "quo_consultkind" Then
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT bid_bidname FROM bidkind WHERE quo_consultkind = bid_index),'')) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "quo_lastciphernumber" Then
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT CONCAT(cip_ciphername,' (',cip_number,')') FROM ciphers WHERE quo_lastciphernumber = cip_index),'')) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "quo_lastcostengnumber" Then
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT CONCAT(cos_costengname,' (',cos_number,')') FROM costeng WHERE quo_lastcostengnumber = cos_index),'')) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "quo_whogotit" Then
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT CONCAT(com_company,' (',com_number,')') FROM competitors WHERE quo_whogotit = com_index),'')) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "quo_workgroup" Then
                                ' The user-group label is looked up in userstree by
                                ' quo_whoownlevel1, not by a quo_workgroup value, so it reflects
                                ' the owning hierarchy node.
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT treeus_label FROM userstree WHERE quo_whoownlevel1 = treeus_index),'')) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "quo_lastresult" Then
                                ' A stored result of 'N/A' is shown as 'non spécifié'. Any other
                                ' value passes through unchanged.
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IF(quo_lastresult='N/A','non spécifié',quo_lastresult)) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "Customers_Zip" Then
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT(cli_zip_code) FROM customers WHERE quo_customerindex = cli_index),'')) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "Customers_City" Then
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT(cli_city) FROM customers WHERE quo_customerindex = cli_index),'')) AS " & ArrayQUO(ColonneN).Name
                            ElseIf ArrayQUO(ColonneN).Name = "quo_foreignfield1" Then
                                SQLQueryQUO = SQLQueryQUO & Virgule & "(SELECT IFNULL((SELECT fo1_name FROM foreignfields1 WHERE quo_foreignfield1 = fo1_index),'')) AS " & ArrayQUO(ColonneN).Name
                            Else
                                'cas standart
                                SQLQueryQUO = SQLQueryQUO & Virgule & ArrayQUO(ColonneN).Name
                            End If
                            ' From the second matched column on, each addition is preceded by a
                            ' comma.
                            Virgule = ","

                            'Positionnement des propriétés de la colonne
                            cs.MappingName = ArrayQUO(ColonneN).Name
                            ' Hidden columns are still queried, styled and counted. They only get
                            ' an empty header and zero width, so they can be unhidden without
                            ' changing the query.
                            If Not ArrayQUO(ColonneN).Hidden Then
                                'Si la colonne est affichée on met son libellé
                                cs.HeaderText = ArrayQUO(ColonneN).ShownName
                                cs.Width = CInt(ArrayQUO(ColonneN).Width)
                            Else
                                'Si la colonne est masquée on met un header vide et on force une largeur nulle
                                cs.HeaderText = ""
                                cs.Width = 0
                            End If

                            ' Every column style is read-only, matching the read-only grid and
                            ' table style set further down.
                            cs.ReadOnly = True
                            cs.Alignment = 2 'variable non utilisée
                            cs.DataAlignment = ArrayQUO(ColonneN).Alignement
                            cs.Format = ArrayQUO(ColonneN).Format
                            ts.GridColumnStyles.Add(cs)

                            'on exit de la boucle s'il a été trouvé sur la colonne à la position voulue
                            Exit For
                        End If
                    Next
                Next

                'Si la dernière colonne n'a pas été trouvée, soit IF GLB_Visualizeswithdocs => 46 sinon 33), alors les positions sont fausses
                If (NumberOfCurrentDisplayedColumns = IIf(GLB_ShowExtendedFields, 46, 33)) Or CancelSwitch Then
                    'OK, les positions sont bonnes : on ne réitere pas cette boucle!
                    Exit Do
                Else
                    'Les colonnes sont fausses
                    MsgBox("Suite à la modification des colonnes par votre administrateur, l'affichage va être réinitialisé !", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "")
                    'On relance la boucle avec les bonnes valeurs
                    SetDefaultColumnsPositions()
                    ' A pass is accepted when the count equals 46 with extended fields or 33
                    ' without; any other count shows the message and arrives here. The defaults
                    ' are applied, made safe and written to storage, so the next load reads a
                    ' valid layout. On the next pass CancelSwitch makes the check exit whatever
                    ' the count, so at most one rebuild follows a mismatch.
                    ForceSafeWidths()
                    StoreColumnsPositions()
                    StoreColumnsWidths()
                    CancelSwitch = True 'Cette ligne est là pour éviter une boucle infinie!!!
                End If
            Loop

            'Détermination de la requête
            If GLB_MyBranch = "" Then
                ' With no branch set, every estimate is loaded.
                SQLQueryQUO = SQLQueryQUO & " FROM estimates"
            Else
                ' A branch keeps only estimates whose quo_whoownlevel1 starts with it, because the
                ' % wildcard goes after the value. EscapeString is applied to the branch text
                ' before it is placed inside the quotes.
                SQLQueryQUO = SQLQueryQUO & " FROM estimates WHERE quo_whoownlevel1 LIKE '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(GLB_MyBranch) & "%'"
            End If

            ' Lets pending window messages, such as repaints, be handled before the style is
            ' applied and the query blocks the thread.
            System.Windows.Forms.Application.DoEvents()

            ' Grid-wide settings: the header font is taken from Label33, and rows use a second
            ' background colour on alternate lines.
            ts.PreferredColumnWidth = 200
            ts.RowHeaderWidth = 18 '14 à la base
            ts.HeaderFont = Label33.Font
            ts.ColumnHeadersVisible = True
            ts.RowHeadersVisible = True
            ts.AllowSorting = True
            ts.ReadOnly = True
            ts.AlternatingBackColor = Color.MintCream

            'On ajoute le style à la collection
            DataGrid1.TableStyles.Clear()
            ' The earlier styles are cleared first, so the grid holds only the style built in this
            ' call.
            DataGrid1.TableStyles.Add(ts)

            ' The Finally clause closes the connection whether the fill succeeds or throws.
            Try
            ' Initialisation de l'objet MyCommand avec le nouvel objet SqlConnection
            MyCommand.Connection = Slave()

            ' Initialisation de MyCommand.CommandText avec la requête de sélection
            MyCommand.CommandText = SQLQueryQUO

            ' Association de la SelectCommande ’à la propriété SelectCommand de
            ' l’objet DataAdapter
            Adapter.SelectCommand = MyCommand

            ' Remplissage de TableQuotation
            Adapter.Fill(TableQuotation)

            ' dvQUO is replaced by a view over the new table. The empty RowFilter shows every
            ' fetched row.
            dvQUO = New DataView(TableQuotation)
            ' Read-only list: without a new row an empty list can take the focus.
            dvQUO.AllowNew = False
            dvQUO.RowFilter = ""

            'Alimentation du dataGrid'
            DataGrid1.ColumnHeadersVisible = True
            DataGrid1.ReadOnly = True
            DataGrid1.Enabled = True

            ' RefreshAllEstimatesBoxes is called only after dvQUO holds the new data.
            Call RefreshAllEstimatesBoxes()

            Catch ex As Exception
                ' The cursor is reset before rethrowing because the rest of the method, including
                ' DisplayEstimates, the toolbar and the final cursor reset, is skipped on an
                ' exception.
                Cursor = Cursors.Default
                Throw
            Finally
                'on ferme la connection
                Outl.ConnectionClose()
            End Try
        Else
            'si la connection a rencontré un problème, il faut le spécifier pour ne pas avoir d'erreur fantome sur le botom bar
            Outl.CloseTheConnection()
        End If

        ' DisplayEstimates runs whether or not the connection opened, as long as no exception was
        ' rethrown above.
        Outl.DisplayEstimates()

        'Repositions the datagrid on the last select row
        Try
            ' The saved row or column may no longer exist after the reload. Any failure is ignored
            ' and the grid keeps its own current cell. Under Mono, setting it on an empty grid
            ' fails inside the grid and leaves it ignoring every later current cell.
            If dvQUO.Count > 0 Then DataGrid1.CurrentCell = New DataGridCell(CurrentRow, CurrentCol)
        Catch ex As Exception
        End Try

        ' The toolbar is enabled after every reload that reaches this point, including one where
        ' the connection failed.
        Outl.ToolBar1.Enabled = True

        ' The wait cursor set at the start is cleared only here on the normal path.
        Cursor = Cursors.Default
    End Sub


End Class
