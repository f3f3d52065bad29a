' Sets up the form for one of seven lists chosen by CalledFromForm (0 to 6), then builds the
' grid's columns and its SQL SELECT text from one shared description table and hands off to
' DisplayTheGrid. InitGrid first restores a saved window placement. It then sets captions and
' visible items for the chosen list and fills ArrayFormatGrid entries, each giving a column name,
' display position, header, width, alignment and format. A nested loop walks the positions in
' ascending order and produces the SELECT list and the DataGridTableStyle together, so the query's
' column order and the grid's column order always match.
Partial Public Class Customers

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CalledFromForm, ArrayFormatGrid and the designer controls must be ready before the call. The
    ''' colour settings further down reach the new style through DataGrid1.TableStyles(0), so they
    ''' only touch the style built here if the collection was empty on entry.
    ''' </summary>
    Friend Sub InitGrid()

        Me.Cursor = Cursors.WaitCursor
        ' Filled stays False for the whole build and becomes True only after DisplayTheGrid
        ' returns, so an exception anywhere before that point leaves it False.
        UniqueMode = False
        Filled = False

        Dim MyCmd As String

        Dim textCol As DataGridTextBoxColumn
        Dim i As Long
        Dim j As Long
        Dim CurrentNbColumns As Integer
        Dim MyTableStyle As DataGridTableStyle
        Dim MyObjImageList As ImageList
        Dim tempCol As Integer
        Dim tempRow As Integer

        Dim NewWidth As Integer
        Dim NewHeight As Integer

        Dim objReader As System.IO.StreamReader = Nothing
        Dim PosFileName As String

        ' If there is a positioning file, use it to restore the window position and size
        PosFileName = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Projects Monitor\Winpos" & Format(CalledFromForm, "00") & ".inf"

        ' Each list has its own file, because Format pads the code to two digits: CalledFromForm 4
        ' reads Winpos04.inf in the Projects Monitor folder under the user's application data.
        ' When Dir finds no such file the block is skipped and the designer's placement is kept.
        If Dir(PosFileName) <> "" Then
            Try
                ' Open the positioning file
                objReader = New System.IO.StreamReader(PosFileName)
                ' Read left, top, width and height, one per line
                tempCol = CInt(objReader.ReadLine)
                tempRow = CInt(objReader.ReadLine)
                NewWidth = CInt(objReader.ReadLine)
                NewHeight = CInt(objReader.ReadLine)

                ' A non-numeric line makes CInt throw before the check below. That skips the whole
                ' placement block and lands in the Catch.
                objReader.Close()
                ' All four values must pass or none is applied: left and top must not be negative,
                ' and width and height must exceed 50. A file holding 100, 80, 800 and 600 places
                ' the window at (100, 80) and sizes it 800 by 600. A left of -10 keeps both the
                ' default start position and the default size.
                If tempCol >= 0 And tempRow >= 0 And NewWidth > 50 And NewHeight > 50 Then
                    ' Location is only honoured when the form is shown with StartPosition Manual;
                    ' with any other start position Windows Forms places the form itself.
                    Me.StartPosition = FormStartPosition.Manual
                    Dim tempsize As Size
                    Dim temppoint As New Point(tempCol, tempRow)
                    Me.Location = temppoint
                    tempsize = New Size(NewWidth, NewHeight)
                    Me.Size = tempsize
                    ' The stored size is the one shown, already at the font's scale: scaled again at Load,
                    ' the window would widen at each opening.
                    Me.AutoScale = False
                End If

            Catch ex As Exception
                ' There are no previous parameters saved
            Finally
                ' Close runs again here because an exception can occur before the Close inside the
                ' Try. Closing a StreamReader that is already closed does nothing more.
                If objReader IsNot Nothing Then objReader.Close()
            End Try
        End If

        ' SelectedIndex is set before the handler is attached, so this initial selection does not
        ' run ComboBox_SelectedIndexChanged.
        ComboBoxItem1.ComboBox.SelectedIndex = 0
        LocalCombo = ComboBoxItem1.ComboBox

        AddHandler LocalCombo.SelectedIndexChanged, AddressOf ComboBox_SelectedIndexChanged
        ' Only the users list, code 4, shows the combo box.
        If CalledFromForm = 4 Then
            ComboBoxItem1.Visible = True
        Else
            ComboBoxItem1.Visible = False
        End If

        MyObjImageList = New ImageList

        ' Captions, menu texts and Insert items differ per list. Code 1 offers three insert
        ' targets, code 4 none, and every other code one. TextBox1.Left is a fixed pixel offset
        ' for each list.
        Select Case CalledFromForm
            Case 0
                NMnuNew.Text = "Nouveau client"
                NMnuDelete.Text = "Supprimer le client"
                NMnuEdit.Text = "Editer le client"
                Me.Text = "Clients"
                Insert1.Text = "Insérer 'Client'"
                InsertB1.ToolTipText = "Insère la sélection dans le champ 'Client'"
                Insert1.Visible = True
                InsertB1.Visible = True
                Insert2.Visible = False
                InsertB2.Visible = False
                Insert3.Visible = False
                InsertB3.Visible = False
                TextBox1.Left = 186
            Case 1
                NMnuNew.Text = "Nouvel intervenant"
                NMnuDelete.Text = "Supprimer l'intervenant"
                NMnuEdit.Text = "Editer l'intervenant"
                Me.Text = "Intervenants"
                Insert1.Text = "Insérer 'Maître d'oeuvre'"
                InsertB1.ToolTipText = "Insère la sélection dans le champ 'Maître d'oeuvre'"
                Insert2.Text = "Insérer 'Architecte'"
                InsertB2.ToolTipText = "Insère la sélection dans le champ 'Architecte'"
                Insert3.Text = "Insérer 'Bureau d'études'"
                InsertB3.ToolTipText = "Insère la sélection dans le champ 'Bureau d'études'"
                Insert1.Visible = True
                InsertB1.Visible = True
                Insert2.Visible = True
                InsertB2.Visible = True
                Insert3.Visible = True
                InsertB3.Visible = True
                TextBox1.Left = 232
            Case 2
                NMnuNew.Text = "Nouveau responsable d'affaires"
                NMnuDelete.Text = "Supprimer le responsable d'affaires"
                NMnuEdit.Text = "Editer le responsable d'affaires"
                Me.Text = "Responsables d'affaires"
                Insert1.Text = "Insérer 'Responsable d'affaire'"
                InsertB1.ToolTipText = "Insère la sélection dans le champ 'Responsable d'affaire'"
                Insert1.Visible = True
                InsertB1.Visible = True
                Insert2.Visible = False
                InsertB2.Visible = False
                Insert3.Visible = False
                InsertB3.Visible = False
                TextBox1.Left = 184
            Case 3
                NMnuNew.Text = "Nouveau concurrent"
                NMnuDelete.Text = "Supprimer un concurrent"
                NMnuEdit.Text = "Editer le concurrent"
                Me.Text = "Concurrents"
                Insert1.Text = "Insérer 'Concurrent'"
                InsertB1.ToolTipText = "Insère la sélection dans le champ 'Concurrent'"
                Insert1.Visible = True
                InsertB1.Visible = True
                Insert2.Visible = False
                InsertB2.Visible = False
                Insert3.Visible = False
                InsertB3.Visible = False
                TextBox1.Left = 186
            Case 4
                NMnuNew.Text = "Nouvel utilisateur"
                NMnuDelete.Text = "Supprimer un utilisateur"
                NMnuEdit.Text = "Editer l'utilisateur"
                Me.Text = "Utilisateurs"
                Insert1.Text = "Insérer 'Groupe utilisateur'"
                InsertB1.ToolTipText = "Insère la sélection dans le champ 'Utilisateur'"
                Insert1.Visible = False
                InsertB1.Visible = False
                Insert2.Visible = False
                InsertB2.Visible = False
                Insert3.Visible = False
                InsertB3.Visible = False
                TextBox1.Left = 274
            Case 5
                ' Code 5 turns the form into a tree-only view. The grid and splitter are hidden,
                ' TreeView1 fills the form, and the search box plus every file and category menu
                ' item disappear. TextBox1 is also emptied so no leftover search text remains.
                Me.Text = "Groupes d'utilisateurs"
                Insert1.Text = "Insérer 'Groupe utilisateur'"
                InsertB1.ToolTipText = "Insère la sélection dans le champ 'Groupe Utilisateur'"
                Insert1.Visible = True
                InsertB1.Visible = True
                Insert2.Visible = False
                InsertB2.Visible = False
                Insert3.Visible = False
                InsertB3.Visible = False
                DataGrid1.Visible = False
                Splitter1.Visible = False
                TreeView1.Dock = DockStyle.Fill
                MenuBar1.Visible = True
                ToolBar2.Visible = True
                ButtonItem1.Visible = False
                ButtonItem2.Visible = False
                ButtonItem3.Visible = False
                ButtonItem4.Visible = False
                NMNUFile.Visible = False
                NMnuNew.Visible = False
                NMnuEdit.Visible = False
                NMnuDelete.Visible = False
                NMnuNewCategory.Visible = False
                NMnuEditCategory.Visible = False
                NMnuDeleteCategory.Visible = False
                ComboBoxItem1.Visible = False
                SearchButton.Visible = False
                TextBox1.Visible = False
                TextBox1.Text = ""
            Case 6
                NMnuNew.Text = "Nouveau responsable d'études"
                NMnuDelete.Text = "Supprimer le responsable d'études"
                NMnuEdit.Text = "Editer le responsable d'études"
                Me.Text = "Responsables d'études"
                Insert1.Text = "Insérer 'Responsable d'étude'"
                InsertB1.ToolTipText = "Insère la sélection dans le champ 'Responsable d'étude'"
                Insert1.Visible = True
                InsertB1.Visible = True
                Insert2.Visible = False
                InsertB2.Visible = False
                Insert3.Visible = False
                InsertB3.Visible = False
                TextBox1.Left = 186

        End Select

        ' Order starts at 0
        Select Case CalledFromForm
            Case 0
                ArrayFormatGrid(0).Name = "cli_index"
            Case 1
                ArrayFormatGrid(0).Name = "for_index"
            Case 2
                ArrayFormatGrid(0).Name = "cip_index"
            Case 3
                ArrayFormatGrid(0).Name = "com_index"
            Case 4, 5
                ArrayFormatGrid(0).Name = "us_index"
            Case 6
                ArrayFormatGrid(0).Name = "cos_index"

        End Select
        ' Entry 0 is the table's key column. Position 0 puts it first in both the SELECT list and
        ' the grid, and Hidden gives it an empty header and zero width, so it sits in the grid's
        ' data without being seen. Alignement 2 corresponds to HorizontalAlignment.Center; 0
        ' corresponds to Left.
        ArrayFormatGrid(0).Position = 0
        ArrayFormatGrid(0).Hidden = True
        ArrayFormatGrid(0).ShownName = ""
        ArrayFormatGrid(0).Width = 0
        ArrayFormatGrid(0).Alignement = 2
        ArrayFormatGrid(0).Format = ""

        ' Field 1 is not shown in the viewgrid (so order=-1 )
        Select Case CalledFromForm

            Case 0
                ArrayFormatGrid(1).Name = "cli_whoownlevel1"
            Case 1
                ArrayFormatGrid(1).Name = "for_whoownlevel1"
            Case 2
                ArrayFormatGrid(1).Name = "cip_whoownlevel1"
            Case 3
                ArrayFormatGrid(1).Name = "com_whoownlevel1"
            Case 4, 5
                ArrayFormatGrid(1).Name = "us_whoownlevel1"
            Case 6
                ArrayFormatGrid(1).Name = "cos_whoownlevel1"

        End Select
        ' The build loop starts its positions at 0, so an entry at position -1 is never matched.
        ' It is neither selected in the query nor given a grid column, whatever Hidden says. The
        ' same holds for every later entry placed at -1.
        ArrayFormatGrid(1).Position = -1
        ArrayFormatGrid(1).Hidden = False
        ArrayFormatGrid(1).ShownName = "TreeViewSelected"

        Select Case CalledFromForm
            Case 0
                ArrayFormatGrid(2).Name = "cli_number"
                ArrayFormatGrid(2).Position = 1
            Case 1
                ArrayFormatGrid(2).Name = "for_number"
                ArrayFormatGrid(2).Position = 1
            Case 2
                ArrayFormatGrid(2).Name = "cip_number"
                ArrayFormatGrid(2).Position = 1
            Case 3
                ArrayFormatGrid(2).Name = "com_number"
                ArrayFormatGrid(2).Position = 1
            ' For code 4 the login sits at position 2 because the user name takes position 1, so
            ' users see the name before the login.
            Case 4, 5
                ArrayFormatGrid(2).Name = "us_login"
                ArrayFormatGrid(2).Position = 2
            Case 6
                ArrayFormatGrid(2).Name = "cos_number"
                ArrayFormatGrid(2).Position = 1
        End Select
        ArrayFormatGrid(2).Hidden = False
        ' Every code except 4 and 5 gets the header Numéro; those two get Login.
        If CalledFromForm < 4 Or CalledFromForm > 5 Then
            ArrayFormatGrid(2).ShownName = "Numéro"
        Else
            ArrayFormatGrid(2).ShownName = "Login"
        End If
        ArrayFormatGrid(2).Width = 100
        ArrayFormatGrid(2).Alignement = 2
        ArrayFormatGrid(2).Format = ""


        ' Each branch fills entries 3 onward and sets CurrentNbColumns. That value is both the
        ' last array index and the last position the build loop examines, so a column placed
        ' beyond it would never be found.
        If CalledFromForm = 4 Then
            ArrayFormatGrid(3).Name = "us_username"
            ArrayFormatGrid(3).Position = 1
            ArrayFormatGrid(3).Hidden = False
            ArrayFormatGrid(3).ShownName = "Nom"
            ArrayFormatGrid(3).Width = 250
            ArrayFormatGrid(3).Alignement = 2
            ArrayFormatGrid(3).Format = ""

            ' Password and settings are both given position -1, so neither reaches the users query
            ' or the grid.
            ArrayFormatGrid(4).Name = "us_password"
            ArrayFormatGrid(4).Position = -1
            ArrayFormatGrid(4).Hidden = False
            ArrayFormatGrid(4).ShownName = "Mot de passe"
            ArrayFormatGrid(4).Width = 0
            ArrayFormatGrid(4).Alignement = 0
            ArrayFormatGrid(4).Format = ""

            ArrayFormatGrid(5).Name = "us_settings"
            ArrayFormatGrid(5).Position = -1
            ArrayFormatGrid(5).Hidden = False
            ArrayFormatGrid(5).ShownName = "Paramètres"
            ArrayFormatGrid(5).Width = 0
            ArrayFormatGrid(5).Alignement = 0
            ArrayFormatGrid(5).Format = ""
            CurrentNbColumns = 5
        ElseIf CalledFromForm = 2 Then
            ' Here the gender comes before the name, at positions 2 and 3. Indices 0 and 2 to 9
            ' cover positions 0 to 8 without gaps, and the comment at index 10 is left out through
            ' position -1.
            ArrayFormatGrid(3).Name = "cip_gender"
            ArrayFormatGrid(3).Position = 2
            ArrayFormatGrid(3).Hidden = False
            ArrayFormatGrid(3).ShownName = "Genre"
            ArrayFormatGrid(3).Width = 75
            ArrayFormatGrid(3).Alignement = 2
            ArrayFormatGrid(3).Format = ""

            ArrayFormatGrid(4).Name = "cip_ciphername"
            ArrayFormatGrid(4).Position = 3
            ArrayFormatGrid(4).Hidden = False
            ArrayFormatGrid(4).ShownName = "Nom"
            ArrayFormatGrid(4).Width = 150
            ArrayFormatGrid(4).Alignement = 2
            ArrayFormatGrid(4).Format = ""

            ArrayFormatGrid(5).Name = "cip_location"
            ArrayFormatGrid(5).Position = 4
            ArrayFormatGrid(5).Hidden = False
            ArrayFormatGrid(5).ShownName = "Groupe"
            ArrayFormatGrid(5).Width = 150
            ArrayFormatGrid(5).Alignement = 2
            ArrayFormatGrid(5).Format = ""

            ArrayFormatGrid(6).Name = "cip_telephone"
            ArrayFormatGrid(6).Position = 5
            ArrayFormatGrid(6).Hidden = False
            ArrayFormatGrid(6).ShownName = "Télephone"
            ArrayFormatGrid(6).Width = 150
            ArrayFormatGrid(6).Alignement = 2
            ArrayFormatGrid(6).Format = ""

            ArrayFormatGrid(7).Name = "cip_email"
            ArrayFormatGrid(7).Position = 6
            ArrayFormatGrid(7).Hidden = False
            ArrayFormatGrid(7).ShownName = "email"
            ArrayFormatGrid(7).Width = 250
            ArrayFormatGrid(7).Alignement = 2
            ArrayFormatGrid(7).Format = ""

            ArrayFormatGrid(8).Name = "cip_lastchguser"
            ArrayFormatGrid(8).Position = 7
            ArrayFormatGrid(8).Hidden = False
            ArrayFormatGrid(8).ShownName = "Mis à jour par"
            ArrayFormatGrid(8).Width = 150
            ArrayFormatGrid(8).Alignement = 2
            ArrayFormatGrid(8).Format = ""

            ArrayFormatGrid(9).Name = "cip_lastchgdate"
            ArrayFormatGrid(9).Position = 8
            ArrayFormatGrid(9).Hidden = False
            ArrayFormatGrid(9).ShownName = "Mis à jour le"
            ArrayFormatGrid(9).Width = 100
            ArrayFormatGrid(9).Alignement = 2
            ' The grid column applies this .NET custom pattern when it displays the value: day,
            ' month, then two-digit year.
            ArrayFormatGrid(9).Format = "dd/MM/yy"

            ArrayFormatGrid(10).Name = "cip_comment"
            ArrayFormatGrid(10).Position = -1
            ArrayFormatGrid(10).Hidden = False
            ArrayFormatGrid(10).ShownName = "Commentaire"
            ArrayFormatGrid(10).Width = 0
            ArrayFormatGrid(10).Alignement = 0
            ArrayFormatGrid(10).Format = ""
            CurrentNbColumns = 10
        ElseIf CalledFromForm = 3 Then

            ' Competitors carry both a company and a contact, so two columns share the header Nom:
            ' the company at position 2 and the contact name at position 7.
            ArrayFormatGrid(3).Name = "com_company"
            ArrayFormatGrid(3).Position = 2
            ArrayFormatGrid(3).Hidden = False
            ArrayFormatGrid(3).ShownName = "Nom"
            ArrayFormatGrid(3).Width = 200
            ArrayFormatGrid(3).Alignement = 2
            ArrayFormatGrid(3).Format = ""

            ArrayFormatGrid(4).Name = "com_address"
            ArrayFormatGrid(4).Position = 3
            ArrayFormatGrid(4).Hidden = False
            ArrayFormatGrid(4).ShownName = "Adresse"
            ArrayFormatGrid(4).Width = 200
            ArrayFormatGrid(4).Alignement = 2
            ArrayFormatGrid(4).Format = ""

            ArrayFormatGrid(5).Name = "com_zip_code"
            ArrayFormatGrid(5).Position = 4
            ArrayFormatGrid(5).Hidden = False
            ArrayFormatGrid(5).ShownName = "C.P."
            ArrayFormatGrid(5).Width = 50
            ArrayFormatGrid(5).Alignement = 2
            ArrayFormatGrid(5).Format = ""

            ArrayFormatGrid(6).Name = "com_city"
            ArrayFormatGrid(6).Position = 5
            ArrayFormatGrid(6).Hidden = False
            ArrayFormatGrid(6).ShownName = "Ville"
            ArrayFormatGrid(6).Width = 100
            ArrayFormatGrid(6).Alignement = 2
            ArrayFormatGrid(6).Format = ""

            ArrayFormatGrid(7).Name = "com_gender"
            ArrayFormatGrid(7).Position = 6
            ArrayFormatGrid(7).Hidden = False
            ArrayFormatGrid(7).ShownName = "Genre"
            ArrayFormatGrid(7).Width = 75
            ArrayFormatGrid(7).Alignement = 2
            ArrayFormatGrid(7).Format = ""

            ArrayFormatGrid(8).Name = "com_contact_name"
            ArrayFormatGrid(8).Position = 7 ' No position gap
            ArrayFormatGrid(8).Hidden = False
            ArrayFormatGrid(8).ShownName = "Nom"
            ArrayFormatGrid(8).Width = 150
            ArrayFormatGrid(8).Alignement = 2
            ArrayFormatGrid(8).Format = ""

            ArrayFormatGrid(9).Name = "com_telephone"
            ArrayFormatGrid(9).Position = 8
            ArrayFormatGrid(9).Hidden = False
            ArrayFormatGrid(9).ShownName = "Télephone"
            ArrayFormatGrid(9).Width = 150
            ArrayFormatGrid(9).Alignement = 2
            ArrayFormatGrid(9).Format = ""

            ArrayFormatGrid(10).Name = "com_telefax"
            ArrayFormatGrid(10).Position = 9
            ArrayFormatGrid(10).Hidden = False
            ArrayFormatGrid(10).ShownName = "Télefax"
            ArrayFormatGrid(10).Width = 150
            ArrayFormatGrid(10).Alignement = 2
            ArrayFormatGrid(10).Format = ""

            ArrayFormatGrid(11).Name = "com_email"
            ArrayFormatGrid(11).Position = 10
            ArrayFormatGrid(11).Hidden = False
            ArrayFormatGrid(11).ShownName = "email"
            ArrayFormatGrid(11).Width = 250
            ArrayFormatGrid(11).Alignement = 2
            ArrayFormatGrid(11).Format = ""

            ArrayFormatGrid(12).Name = "com_lastchguser"
            ArrayFormatGrid(12).Position = 11
            ArrayFormatGrid(12).Hidden = False
            ArrayFormatGrid(12).ShownName = "Mis à jour par"
            ArrayFormatGrid(12).Width = 150
            ArrayFormatGrid(12).Alignement = 2
            ArrayFormatGrid(12).Format = ""

            ArrayFormatGrid(13).Name = "com_lastchgdate"
            ArrayFormatGrid(13).Position = 12
            ArrayFormatGrid(13).Hidden = False
            ArrayFormatGrid(13).ShownName = "Mis à jour le"
            ArrayFormatGrid(13).Width = 100
            ArrayFormatGrid(13).Alignement = 2
            ArrayFormatGrid(13).Format = "dd/MM/yy"

            ArrayFormatGrid(14).Name = "com_comment"
            ArrayFormatGrid(14).Position = -1
            ArrayFormatGrid(14).Hidden = False
            ArrayFormatGrid(14).ShownName = "Commentaire"
            ArrayFormatGrid(14).Width = 0
            ArrayFormatGrid(14).Alignement = 0
            ArrayFormatGrid(14).Format = ""
            ' Indices 0 and 2 to 13 cover positions 0 to 12, and the comment at index 14 is left
            ' out through position -1.
            CurrentNbColumns = 14
        ElseIf CalledFromForm = 6 Then
            ArrayFormatGrid(3).Name = "cos_gender"
            ArrayFormatGrid(3).Position = 2
            ArrayFormatGrid(3).Hidden = False
            ArrayFormatGrid(3).ShownName = "Genre"
            ArrayFormatGrid(3).Width = 75
            ArrayFormatGrid(3).Alignement = 2
            ArrayFormatGrid(3).Format = ""

            ArrayFormatGrid(4).Name = "cos_costengname"
            ArrayFormatGrid(4).Position = 3
            ArrayFormatGrid(4).Hidden = False
            ArrayFormatGrid(4).ShownName = "Nom"
            ArrayFormatGrid(4).Width = 150
            ArrayFormatGrid(4).Alignement = 2
            ArrayFormatGrid(4).Format = ""

            ArrayFormatGrid(5).Name = "cos_location"
            ArrayFormatGrid(5).Position = 4
            ArrayFormatGrid(5).Hidden = False
            ArrayFormatGrid(5).ShownName = "Groupe"
            ArrayFormatGrid(5).Width = 150
            ArrayFormatGrid(5).Alignement = 2
            ArrayFormatGrid(5).Format = ""

            ArrayFormatGrid(6).Name = "cos_telephone"
            ArrayFormatGrid(6).Position = 5
            ArrayFormatGrid(6).Hidden = False
            ArrayFormatGrid(6).ShownName = "Télephone"
            ArrayFormatGrid(6).Width = 150
            ArrayFormatGrid(6).Alignement = 2
            ArrayFormatGrid(6).Format = ""

            ArrayFormatGrid(7).Name = "cos_email"
            ArrayFormatGrid(7).Position = 6
            ArrayFormatGrid(7).Hidden = False
            ArrayFormatGrid(7).ShownName = "email"
            ArrayFormatGrid(7).Width = 250
            ArrayFormatGrid(7).Alignement = 2
            ArrayFormatGrid(7).Format = ""

            ArrayFormatGrid(8).Name = "cos_lastchguser"
            ArrayFormatGrid(8).Position = 7
            ArrayFormatGrid(8).Hidden = False
            ArrayFormatGrid(8).ShownName = "Mis à jour par"
            ArrayFormatGrid(8).Width = 150
            ArrayFormatGrid(8).Alignement = 2
            ArrayFormatGrid(8).Format = ""

            ArrayFormatGrid(9).Name = "cos_lastchgdate"
            ArrayFormatGrid(9).Position = 8
            ArrayFormatGrid(9).Hidden = False
            ArrayFormatGrid(9).ShownName = "Mis à jour le"
            ArrayFormatGrid(9).Width = 100
            ArrayFormatGrid(9).Alignement = 2
            ArrayFormatGrid(9).Format = "dd/MM/yy"

            ArrayFormatGrid(10).Name = "cos_comment"
            ArrayFormatGrid(10).Position = -1
            ArrayFormatGrid(10).Hidden = False
            ArrayFormatGrid(10).ShownName = "Commentaire"
            ArrayFormatGrid(10).Width = 0
            ArrayFormatGrid(10).Alignement = 0
            ArrayFormatGrid(10).Format = ""
            ' This layout matches the ciphers list position for position, only with the cos_
            ' prefix.
            CurrentNbColumns = 10
        Else
            ' This branch names columns only for codes 0 and 1; the remaining settings are shared
            ' by both.
            Select Case CalledFromForm
                Case 0
                    ArrayFormatGrid(3).Name = "cli_company"
                Case 1
                    ArrayFormatGrid(3).Name = "for_company"

            End Select

            ArrayFormatGrid(3).Position = 2
            ArrayFormatGrid(3).Hidden = False
            ArrayFormatGrid(3).ShownName = "Société"
            ArrayFormatGrid(3).Width = 200
            ArrayFormatGrid(3).Alignement = 2
            ArrayFormatGrid(3).Format = ""

            Select Case CalledFromForm
                Case 0
                    ArrayFormatGrid(4).Name = "cli_address"
                Case 1
                    ArrayFormatGrid(4).Name = "for_address"
            End Select


            ArrayFormatGrid(4).Position = 3
            ArrayFormatGrid(4).Hidden = False
            ArrayFormatGrid(4).ShownName = "Adresse"
            ArrayFormatGrid(4).Width = 200
            ArrayFormatGrid(4).Alignement = 2
            ArrayFormatGrid(4).Format = ""

            Select Case CalledFromForm
                Case 0
                    ArrayFormatGrid(5).Name = "cli_zip_code"
                Case 1
                    ArrayFormatGrid(5).Name = "for_zip_code"
            End Select

            ArrayFormatGrid(5).Position = 4
            ArrayFormatGrid(5).Hidden = False
            ArrayFormatGrid(5).ShownName = "C.P."
            ArrayFormatGrid(5).Width = 50
            ArrayFormatGrid(5).Alignement = 2
            ArrayFormatGrid(5).Format = ""

            Select Case CalledFromForm
                Case 0
                    ArrayFormatGrid(6).Name = "cli_city"
                Case 1
                    ArrayFormatGrid(6).Name = "for_city"
            End Select

            ArrayFormatGrid(6).Position = 5
            ArrayFormatGrid(6).Hidden = False
            ArrayFormatGrid(6).ShownName = "Ville"
            ArrayFormatGrid(6).Width = 100
            ArrayFormatGrid(6).Alignement = 2
            ArrayFormatGrid(6).Format = ""

            Select Case CalledFromForm
                Case 0
                    ArrayFormatGrid(7).Name = "cli_lastchguser"
                Case 1
                    ArrayFormatGrid(7).Name = "for_lastchguser"
            End Select

            ' The changing user is placed at position 7 and the change date at 6. So the date
            ' column appears before the user column even though the user entry has the lower
            ' index.
            ArrayFormatGrid(7).Position = 7
            ArrayFormatGrid(7).Hidden = False
            ArrayFormatGrid(7).ShownName = "Mis à jour par"
            ArrayFormatGrid(7).Width = 150
            ArrayFormatGrid(7).Alignement = 2
            ArrayFormatGrid(7).Format = ""

            Select Case CalledFromForm
                Case 0
                    ArrayFormatGrid(8).Name = "cli_lastchgdate"
                Case 1
                    ArrayFormatGrid(8).Name = "for_lastchgdate"
            End Select

            ArrayFormatGrid(8).Position = 6
            ArrayFormatGrid(8).Hidden = False
            ArrayFormatGrid(8).ShownName = "Mis à jour le"
            ArrayFormatGrid(8).Width = 100
            ArrayFormatGrid(8).Alignement = 2
            ArrayFormatGrid(8).Format = "dd/MM/yy"
            CurrentNbColumns = 12
        End If

        MyTableStyle = New DataGridTableStyle
        ' here is where the chained query is built
        SQLQuery = "SELECT "
        ' MyCmd starts empty so the first column gets no leading comma; after the first match it
        ' holds a comma for every later column.
        MyCmd = ""
        ' The outer loop runs over positions and the inner loop over entries. For each position j,
        ' the first entry whose Position equals j is appended to SQLQuery and turned into a grid
        ' column, and Exit For ends the search. If two entries shared a position, only the lower
        ' index would be used. For code 4 this yields SELECT us_index,us_username,us_login with
        ' three grid columns in that order; positions 3 to 5 match no entry and add nothing.
        For j = 0 To CurrentNbColumns
            For i = 0 To CurrentNbColumns
                If ArrayFormatGrid(CInt(i)).Position = j Then

                    SQLQuery = SQLQuery & MyCmd & ArrayFormatGrid(CInt(i)).Name
                    MyCmd = ","
                    ' Create the columns for the grid
                    textCol = New DataGridTextBoxColumn
                    ' The DataGrid binds a column style to the data column whose name equals
                    ' MappingName, so the same Name has to feed both the query and the style.
                    textCol.MappingName = ArrayFormatGrid(CInt(i)).Name
                    ' A hidden entry keeps its column in the style but gets an empty header and
                    ' zero width; a visible one takes ShownName and Width.
                    If ArrayFormatGrid(CInt(i)).Hidden <> True Then
                        textCol.HeaderText = ArrayFormatGrid(CInt(i)).ShownName
                        textCol.Width = CInt(ArrayFormatGrid(CInt(i)).Width)
                    Else
                        textCol.HeaderText = ""
                        textCol.Width = 0
                    End If
                    ' Alignement holds a HorizontalAlignment value as a number, and Format is
                    ' passed on to the column's display formatting.
                    textCol.Alignment = ArrayFormatGrid(CInt(i)).Alignement
                    textCol.Format = ArrayFormatGrid(CInt(i)).Format
                    MyTableStyle.GridColumnStyles.Add(textCol)
                    Exit For
                End If
            Next
        Next

        ' The source table follows from the same code. Codes 4 and 5 both read databaseusers, so
        ' they show one table in two different presentations.
        Select Case CalledFromForm
            Case 0
                SQLQuery = SQLQuery & " FROM customers"
            Case 1
                SQLQuery = SQLQuery & " FROM foremen"
            Case 2
                SQLQuery = SQLQuery & " FROM ciphers"
            Case 3
                SQLQuery = SQLQuery & " FROM competitors"
            Case 4, 5
                SQLQuery = SQLQuery & " FROM databaseusers"
            Case 6
                SQLQuery = SQLQuery & " FROM costeng"
        End Select

        MyTableStyle.PreferredColumnWidth = 200
        MyTableStyle.RowHeaderWidth = 18
        MyTableStyle.ColumnHeadersVisible = True
        MyTableStyle.RowHeadersVisible = True
        MyTableStyle.AllowSorting = True
        MyTableStyle.MappingName = ""
        ' The style is added only after all its columns exist. Every setting made through
        ' TableStyles(0) below assumes it is the first style in the collection.
        DataGrid1.TableStyles.Add(MyTableStyle)


        ' Selected rows show white on black in every list. Only AlternatingBackColor changes per
        ' list, which gives each list its own stripe colour.
        DataGrid1.TableStyles(0).SelectionBackColor = Color.Black
        DataGrid1.TableStyles(0).SelectionForeColor = Color.White
        DataGrid1.ColumnHeadersVisible = True
        DataGrid1.ReadOnly = True
        DataGrid1.Enabled = True
        DataGrid1.TableStyles(0).AllowSorting = True

        Select Case CalledFromForm

            Case 0
                DataGrid1.TableStyles(0).AlternatingBackColor = Color.LightBlue
            Case 1
                DataGrid1.TableStyles(0).AlternatingBackColor = Color.LightGreen
            Case 2
                DataGrid1.TableStyles(0).AlternatingBackColor = Color.LightSalmon
            Case 3
                DataGrid1.TableStyles(0).AlternatingBackColor = Color.LightYellow
            Case 4, 5
                DataGrid1.TableStyles(0).AlternatingBackColor = Color.LightGoldenrodYellow
            Case 6
                DataGrid1.TableStyles(0).AlternatingBackColor = Color.LightCoral

        End Select
        DataGrid1.TableStyles(0).BackColor = Color.White
        DataGrid1.TableStyles(0).GridLineStyle = DataGridLineStyle.Solid
        DataGrid1.TableStyles(0).GridLineColor = Color.Gray
        ' With HideSelection off, the selected tree node stays highlighted while focus is
        ' elsewhere, for instance in the grid.
        TreeView1.HideSelection = False

        ' The SELECT built above is held in SQLQuery rather than passed as an argument.
        Call DisplayTheGrid("", True, "")
        ' Filled becomes True only here, after the display call has returned.
        Filled = True

    End Sub
End Class
